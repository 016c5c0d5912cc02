' Represents a single change entry belonging to a version, with its text, date and category, and
' persists it. Instances are built from rows returned by LoadVersionChanges. They are saved
' through SaveVersionChange with positional OleDb parameters and deleted through DeleteObject.
Imports AlmeVo

Public Class CaliberVersionChange

   Private mChangeID As Integer
   Private mVersionID As Integer
   Private mChangeText As String = ""
   Private mChangeDate As Date
   Private mCategoryID As Integer
   ''' <summary>
   ''' Has no initial value, unlike mChangeText, so a change made with the empty constructor has a
   ''' Nothing category until one is set.
   ''' </summary>
   Private mCategory As String

   Public Property ChangeID() As Integer
      Get
         Return mChangeID
      End Get
      Set(ByVal value As Integer)
         mChangeID = value
      End Set
   End Property

   Public Property VersionID() As Integer
      Get
         Return mVersionID
      End Get
      Set(ByVal value As Integer)
         mVersionID = value
      End Set
   End Property

   Public Property ChangeText() As String
      Get
         Return mChangeText
      End Get
      Set(ByVal value As String)
         mChangeText = value
      End Set
   End Property

   Public Property ChangeDate() As Date
      Get
         Return mChangeDate
      End Get
      Set(ByVal value As Date)
         mChangeDate = value
      End Set
   End Property

   Public Property CategoryID() As Integer
      Get
         Return mCategoryID
      End Get
      Set(ByVal value As Integer)
         mCategoryID = value
      End Set
   End Property

   Public Property Category() As String
      Get
         Return mCategory
      End Get
      Set(ByVal value As String)
         mCategory = value
      End Set
   End Property

   Public Overrides Function ToString() As String
      Return mChangeText
   End Function

   Public Sub New()

   End Sub

   ''' <summary>
   ''' The DateCreated column feeds ChangeDate, and VCategoryID and VCategory feed the category
   ''' fields.
   ''' </summary>
   Public Sub New(dr As DataRow)

      mChangeID = xNullFunctions.iNull(dr("ChangeID"), 0, True)
      mVersionID = xNullFunctions.iNull(dr("VersionID"), 0, True)
      mChangeText = xNullFunctions.sNull(dr("ChangeText"), 0, True)
      mChangeDate = xNullFunctions.dNull(dr("DateCreated"), 0, True)
      mCategoryID = xNullFunctions.iNull(dr("VCategoryID"), 0, True)
      mCategory = xNullFunctions.sNull(dr("VCategory"), 0, True)

   End Sub

   Private Function LoadDBParams() As OleDb.OleDbParameter()

      Dim listParams As New ArrayList

      listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mChangeID, "@ChangeID", ParameterDirection.Input, 0))
      listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mVersionID, "@VersionID", ParameterDirection.Input, 0))
      listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mChangeText, "@ChangeText", ParameterDirection.Input, 0))
      listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, xNullFunctions.dNull(mChangeDate, 0, True), "@ChangeDate", ParameterDirection.Input, 0))
      listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mCategoryID, "@VCategoryID", ParameterDirection.Input, 0))
      listParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

      Return DirectCast(listParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

   End Function

   Public Function Save(ByRef eMsg As String) As Boolean

      Dim prms() As OleDb.OleDbParameter
      prms = LoadDBParams()

      ' A failed save shows the message in a box, returns it through eMsg and leaves mChangeID
      ' unchanged.
      If Not Globals.DT.ExecuteSP("SaveVersionChange", prms, eMsg) Then
         MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
         Return False
      Else
         ' Only a new change takes the generated key. A change with ID 0 whose procedure sets
         ' @NewID to 57 becomes 57, while one already at 12 keeps 12.
         If mChangeID <= 0 Then mChangeID = xNullFunctions.iNull(prms(prms.Length - 1).Value, 0, True)
         Return True
      End If

   End Function

   Public Function Delete(ByRef eMsg As String) As Boolean

      Dim sSQL As String = ""

      ' The object type, the change ID and the current user's RefID are concatenated into the EXEC
      ' text as numbers.
      sSQL = "EXEC DeleteObject " & xNullFunctions.iNull(Enums.ObjectTypes.VersionChange, 1, True) & ", " & xNullFunctions.iNull(mChangeID, 1, True) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
      If Not Globals.DT.ExecuteSQL(sSQL, eMsg, Nothing) Then
         Return False
      Else
         Return True
      End If

   End Function

End Class
