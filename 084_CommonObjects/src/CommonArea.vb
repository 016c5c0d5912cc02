' Holds one common area record, loaded from a DataRow, and writes it back through the DT data
' object: Save runs a stored procedure with positional OleDb parameters, while Delete and the
' plat-map methods build EXEC strings. PolyData turns a pipe-separated text into a MappedArea and
' back, so a shape loaded from a row can be drawn and later saved with SavePlatMap. Each
' constructor sets mUserRefID first, because every write sends that value as the acting user. The
' constructor that takes connection details also sets DT, so use it before any save or delete
' call.
Imports System.Drawing
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects

Public Class CommonArea

  Private mCommonAreaID As Integer
  Private mClientID As Integer
  Private mGroupID As Integer
  Private mName As String
  Private mDescription As String
  Private mPolyData As String
  Private mPolyID As Integer
  Private mMappedArea As MappedArea
  ''' <summary>
  ''' Problems is never filled or exposed by this class. CustomFields, Notes, Documents and Pictures
  ''' start empty, and all but CustomFields can be replaced from outside.
  ''' </summary>
  Private mProblems As New ArrayList
  Private mCustomFields As New ArrayList
  Private mNotes As New ArrayList
  Private mDocuments As New ArrayList
  Private mPictures As New ArrayList
  ''' <summary>
  ''' Filled from the row when the column exists, or recomputed on the server by UpdateColorBitmask.
  ''' </summary>
  Private mMaintenanceBitmask As Integer
  Private mSelected As Boolean
  Private mHideFromOwners As Boolean = False
  Private mHideFromClientContacts As Boolean = False
  ''' <summary>
  ''' Stays 0 when gUsr is Nothing and no user id is passed in. It is sent as the acting user by
  ''' Save, Delete and SavePlatMap.
  ''' </summary>
  Private mUserRefID As Integer = 0

  Property MaintenanceBitmask() As Integer
    Get
      Return mMaintenanceBitmask
    End Get
    Set(value As Integer)
      mMaintenanceBitmask = value
    End Set
  End Property
  Property CommonAreaID() As Integer
    Get
      Return mCommonAreaID
    End Get
    Set(value As Integer)
      mCommonAreaID = value
    End Set
  End Property
  Property GroupID() As Integer
    Get
      Return mGroupID
    End Get
    Set(value As Integer)
      mGroupID = value
    End Set
  End Property
  Property ClientID() As Integer
    Get
      Return mClientID
    End Get
    Set(value As Integer)
      mClientID = value
    End Set
  End Property
  Property Name() As String
    Get
      Return mName
    End Get
    Set(value As String)
      mName = value
    End Set
  End Property
  Property Description() As String
    Get
      Return mDescription
    End Get
    Set(value As String)
      mDescription = value
    End Set
  End Property
  Property PolyData() As String
    Get
      ' The list is built only while mPolyData is empty and is then cached. Later changes to
      ' MappedArea.Poly are not seen here. Style 0 with points (10,20),(30,40) gives "0|10,20|30,40".
      If mPolyData = "" Then
        If Not mMappedArea Is Nothing Then
          If Not mMappedArea.Poly Is Nothing Then
            For i As Integer = 0 To mMappedArea.Poly.Length - 1
              If mPolyData = "" Then
                mPolyData = mMappedArea.ShapeType & "|" & mMappedArea.Poly(i).X & "," & mMappedArea.Poly(i).Y
              Else
                mPolyData &= "|" & mMappedArea.Poly(i).X & "," & mMappedArea.Poly(i).Y
              End If
            Next
          End If
        End If
      End If

      Return mPolyData
    End Get
    Set(value As String)

      ' Replace acts on every "0||" in the text, not only the leading one, so an empty first field
      ' after style 0 is dropped.
      If value.StartsWith("0||") Then
        value = value.Replace("0||", "0|")
      End If
      mPolyData = value

      ' Every set builds a new MappedArea of type Building, so a MappedArea assigned earlier is
      ' lost. An empty value leaves the new area with Points style and no points.
      mMappedArea = New MappedArea
      mMappedArea.MappingType = MappingTypes.Building

      ' Only a one-character style prefix is recognised, because the first "|" must sit at index
      ' 1. Text with no prefix is read as points, so "10,20|30,40" gives Points style with (10,20)
      ' and (30,40).
      If value.IndexOf("|") <> 1 Then 'default map style if no style is specified
        mMappedArea.ShapeType = Enums.ShapeStyles.Points


        Dim pts As String()
        If Not mPolyData = "" Then
          pts = mPolyData.Split("|")

          mMappedArea.Poly = Nothing

          ' The array starts with one slot and grows by one each pass with ReDim Preserve, so
          ' earlier points are kept as later ones are added.
          ReDim mMappedArea.Poly(0)
          For i As Integer = 0 To pts.Length - 1

            Dim str() As String = pts(i).Split(",")


            ReDim Preserve mMappedArea.Poly(i)
            ' The coordinate strings are turned into integers by Visual Basic's implicit
            ' conversion. A text that is not a number raises an exception here.
            mMappedArea.Poly(i) = New Point(str(0), str(1))

          Next
          ' The region is rebuilt only after all points are in place.
          mMappedArea.UpdateRegion(False)
        End If
      Else

        If Not mPolyData = "" Then
          Dim pts = mPolyData.Split("|")

          mMappedArea.Poly = Nothing
          ReDim mMappedArea.Poly(0)

          For i As Integer = 0 To pts.Length - 1
            If i = 0 Then
              ' The first field is the style. For "2|10,20|30,40" this gives ShapeType 2 with
              ' points (10,20) and (30,40), so each point index is one less than its field index.
              mMappedArea.ShapeType = xNullFunctions.iNull(pts(i), 0, True)
            Else
              Dim str() As String = pts(i).Split(",")

              ReDim Preserve mMappedArea.Poly(i - 1)
              mMappedArea.Poly(i - 1) = New Point(str(0), str(1))
            End If
          Next
          mMappedArea.UpdateRegion(False)
        End If

      End If

    End Set
  End Property
  Property PolyID() As Integer
    Get
      Return mPolyID
    End Get
    Set(value As Integer)
      mPolyID = value
    End Set
  End Property
  Property MappedArea() As MappedArea
    Get
      Return mMappedArea
    End Get
    Set(value As MappedArea)
      mMappedArea = value
    End Set
  End Property
  ReadOnly Property CustomFields() As ArrayList
    Get
      Return mCustomFields
    End Get
  End Property
  Property Notes() As ArrayList
    Get
      Return mNotes
    End Get
    Set(value As ArrayList)
      mNotes = value

    End Set
  End Property
  Property Documents() As ArrayList
    Get
      Return mDocuments
    End Get
    Set(value As ArrayList)
      mDocuments = value
    End Set
  End Property
  Property Pictures() As ArrayList
    Get
      Return mPictures
    End Get
    Set(value As ArrayList)
      mPictures = value
    End Set
  End Property
  Property Selected() As Boolean
    Get
      Return mSelected
    End Get
    Set(value As Boolean)
      mSelected = value
    End Set
  End Property
  Property HideFromOwners() As Boolean
    Get
      Return mHideFromOwners
    End Get
    Set(value As Boolean)
      mHideFromOwners = value
    End Set
  End Property
  Property HideFromClientContacts() As Boolean
    Get
      Return mHideFromClientContacts
    End Get
    Set(value As Boolean)
      mHideFromClientContacts = value
    End Set
  End Property

  ''' <summary>
  ''' Returns the name so lists and combo boxes that hold these objects show it.
  ''' </summary>
  Public Overrides Function ToString() As String
    Return mName
  End Function

  Sub New()
    If Not gUsr Is Nothing Then
      mUserRefID = gUsr.RefID
    End If
  End Sub

  Sub New(ByVal dr As DataRow, ByVal cnstr As String, ByVal wsurl As String, ByVal cnt As ConnectionTypes, ByVal iuserid As Integer)
    mUserRefID = iuserid
    DT = New CaliberData.Data(cnstr, wsurl, cnt)
    ' DT is set before loading, so later saves and deletes on this object go through this
    ' connection.
    LoadCommonArea(dr, False)
  End Sub
  
  Sub New(ByVal dr As DataRow, Optional ByVal bStubOnly As Boolean = False)
    If Not gUsr Is Nothing Then
      mUserRefID = gUsr.RefID
    End If
    LoadCommonArea(dr, bStubOnly)
  End Sub

  ''' <summary>
  ''' Columns that are not in every query are read only when present, so narrower rows still load.
  ''' PolyData is set through its property so MappedArea is built at the same time.
  ''' </summary>
  Private Sub LoadCommonArea(ByVal dr As DataRow, ByVal bStubOnly As Boolean)
    mCommonAreaID = xNullFunctions.iNull(dr("CommonAreaID"), 0, True)
    mGroupID = xNullFunctions.iNull(dr("GroupID"), 0, True)
    mClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
    mName = xNullFunctions.sNull(dr("Name"), 0, True)
    mDescription = xNullFunctions.sNull(dr("Description"), 0, True)
    If dr.Table.Columns.Contains("PolyData") Then
      PolyData = xNullFunctions.sNull(dr("PolyData"), 0, True)
    End If
    If dr.Table.Columns.Contains("PolyID") Then
      mPolyID = xNullFunctions.iNull(dr("PolyID"), 0, True)
    End If
    If dr.Table.Columns.Contains("MaintenanceBitmask") Then
      mMaintenanceBitmask = xNullFunctions.iNull(dr("MaintenanceBitmask"), 0, True)
    End If
    If dr.Table.Columns.Contains("HideFromOwners") Then
      mHideFromOwners = xNullFunctions.bNull(dr("HideFromOwners"), 0, True)
    End If
    If dr.Table.Columns.Contains("HideFromClientContacts") Then
      mHideFromClientContacts = xNullFunctions.bNull(dr("HideFromClientContacts"), 0, True)
    End If
  End Sub

  Private Function LoadDBParams() As OleDb.OleDbParameter()

    Return New ArrayList From {
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mCommonAreaID, "@CommonAreaID", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mGroupID, "@GroupID", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDb.OleDbType.VarChar, mName, "@Name", ParameterDirection.Input, 200),
            BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mDescription, "@Description", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, mHideFromOwners, "@HideFromOwners", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, mHideFromClientContacts, "@HideFromClientContacts", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mUserRefID, "@UserID", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
       }.ToArray(GetType(OleDb.OleDbParameter))
  End Function

  Public Function Save(ByRef eMsg As String) As Boolean
    Try
      Dim params As OleDb.OleDbParameter() = LoadDBParams()
      If Not DT.ExecuteSP("SaveCommonArea", params, eMsg) Then
        Return False
      End If

      ' The returned id is used only for a record not yet stored (id 0 or less). An existing
      ' record keeps its id.
      If mCommonAreaID <= 0 Then
        mCommonAreaID = xNullFunctions.iNull(params(params.Length - 1).Value, 0, True)
      End If
    Catch ex As Exception
      eMsg = ex.Message
      Return False
    End Try

    Return True
  End Function

  ''' <summary>
  ''' Sends the object type, this record's id and the acting user to DeleteObject. The local fields
  ''' are left unchanged afterwards.
  ''' </summary>
  Public Function Delete(ByRef eMsg As String) As Boolean
    Dim sSQL As String = ""
    sSQL = "EXEC DeleteObject " & xNullFunctions.iNull(ObjectTypes.CommonArea, 1, True) & ", " & xNullFunctions.iNull(mCommonAreaID, 1, True) & "," & xNullFunctions.iNull(mUserRefID, 1, True)

    If Not DT.ExecuteSQL(sSQL, eMsg, Nothing) Then
      Return False
    End If
    Return True
  End Function

  ''' <summary>
  ''' mMappedArea must be set first, for example through PolyData. If it is Nothing, the
  ''' mapping-type lookup throws a NullReferenceException.
  ''' </summary>
  Public Function SavePlatMap(ByRef eMsg As String) As Boolean
    Dim sSQL As String = ""

    'PROCEDURE SavePolyData @MapType int = 1, @objectid int, @commoneareaid int, @polyid int, @PolyData nvarchar(max), @UserID int
    sSQL = "EXEC SavePolyData " & xNullFunctions.iNull(mMappedArea.MappingType, 1, True) & ", " _
        & xNullFunctions.iNull(mGroupID, 1, True) & ", " _
        & xNullFunctions.iNull(mCommonAreaID, 1, True) & ", " _
        & xNullFunctions.iNull(mPolyID, 1, True) & ", " _
        & xNullFunctions.sNull(mMappedArea.ConvertPolyToPolyData(), 1, True) & ", " _
        & xNullFunctions.iNull(mUserRefID, 1, True)


    ' mPolyID is handed to SelectScalarInteger together with the statement, so the scalar that
    ' SavePolyData returns is read against this record's poly id.
    If Not DT.SelectScalarInteger(sSQL, mPolyID, eMsg) Then
      Return False
    End If

    Return True
  End Function

  ''' <summary>
  ''' Removes the saved shape by mPolyID alone. The in-memory MappedArea and mPolyID are not
  ''' changed.
  ''' </summary>
  Public Function DeletePlatMap(ByRef eMsg As String) As Boolean
    Dim sSQL As String = ""
    sSQL = "EXEC DeletePolyData " & xNullFunctions.iNull(mPolyID, 1, True)

    If Not DT.ExecuteSQL(sSQL, eMsg, Nothing) Then
      Return False
    End If
    Return True
  End Function

  ''' <summary>
  ''' The call's success flag and eMsg are discarded, so a failed query gives the caller no sign.
  ''' mMaintenanceBitmask then keeps whatever SelectScalarInteger leaves in it.
  ''' </summary>
  Sub UpdateColorBitmask()
    Dim eMsg As String = ""
    Dim sSQL As String = "SELECT dbo.GetColorBitmask(4, " & xNullFunctions.iNull(mCommonAreaID, 1, True) & ", 1)"
    DT.SelectScalarInteger(sSQL, mMaintenanceBitmask, eMsg)
  End Sub
End Class
