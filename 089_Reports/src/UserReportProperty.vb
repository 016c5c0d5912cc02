' Holds one named setting of a user report definition, built either from a database row or from a
' name, value and type, and persisted through the SaveURDProperty stored procedure. Save first
' stamps the owning definition's ID, then sends every field plus the current user's ID through the
' parameters built by LoadDBParams, and on success keeps the ID the procedure hands back.
' IsDeleted is sent like any other field, so marking a property deleted still goes through Save.
Option Explicit On
Imports AlmeVo

''' <summary>
''' One named setting that belongs to a user report definition, stored through SaveURDProperty.
''' </summary>
Public Class UserReportProperty
  Private mPropertyID As Integer = 0
  Private mURDID As Integer = 0
  Private mPropertyName As String = ""
  Private mPropertyValue As String = ""
  Private mPropertyType As UserReportDefinition.ReportProperties
  Private mIsDeleted As Boolean = False

#Region "Properties"
  Public Property PropertyID As Integer
    Get
      Return mPropertyID
    End Get
    Set(value As Integer)
      mPropertyID = value
    End Set
  End Property

  ''' <summary>
  ''' Exposes the definition ID held in mURDID; Save overwrites it with its own argument, so a value
  ''' set here before saving is replaced.
  ''' </summary>
  Public Property URID As Integer
    Get
      Return mURDID
    End Get
    Set(value As Integer)
      mURDID = value
    End Set
  End Property

  Public Property PropertyName As String
    Get
      Return mPropertyName
    End Get
    Set(value As String)
      mPropertyName = value
    End Set
  End Property
  Public Property PropertyValue As String
    Get
      Return mPropertyValue
    End Get
    Set(value As String)
      mPropertyValue = value
    End Set
  End Property
  Public Property PropertyType As UserReportDefinition.ReportProperties
    Get
      Return mPropertyType
    End Get
    Set(value As UserReportDefinition.ReportProperties)
      mPropertyType = value
    End Set
  End Property
  Public Property IsDeleted As Boolean
    Get
      Return mIsDeleted
    End Get
    Set(value As Boolean)
      mIsDeleted = value
    End Set
  End Property
#End Region
  ''' <summary>
  ''' Returns only the name, so two properties with the same name but different values print alike.
  ''' </summary>
  Public Overrides Function ToString() As String
    Return mPropertyName
  End Function
  Sub New()
  End Sub
  ''' <summary>
  ''' The row must have every column read here, or the DataRow indexer throws. PropertyType arrives
  ''' as an integer and is not checked against the enum.
  ''' </summary>
  Sub New(ByVal dr As DataRow)
    mPropertyID = iNull(dr("PropertyID"), 0, True)
    mURDID = iNull(dr("URDID"), 0, True)
    mPropertyName = sNull(dr("PropertyName"), 0, True)
    mPropertyValue = sNull(dr("PropertyValue"), 0, True)
    mPropertyType = iNull(dr("PropertyType"), 0, True)
    mIsDeleted = CBool(bNull(dr("IsDeleted"), 0, True))
  End Sub
  ''' <summary>
  ''' PropertyID and the definition ID stay 0 here; the definition ID is supplied later by Save.
  ''' </summary>
  Sub New(ByVal sPropertyName As String, ByVal sPropertyValue As String, ByVal ePropertyType As UserReportDefinition.ReportProperties)
    mPropertyName = sPropertyName
    mPropertyValue = sPropertyValue
    mPropertyType = ePropertyType
  End Sub

  ''' <summary>
  ''' On failure it returns False with erMsg as DT.ExecuteSP left it and PropertyID unchanged, but
  ''' mURDID already holds iURID.
  ''' </summary>
  Function Save(ByVal iURID As Integer, ByRef erMsg As String) As Boolean
    mURDID = iURID
    Dim oParms() As OleDb.OleDbParameter = LoadDBParams()
    If Not DT.ExecuteSP("[SaveURDProperty]", oParms, erMsg) Then Return False
    ' Reads @NewID by position, so the output parameter must stay last in LoadDBParams.
    mPropertyID = iNull(oParms(oParms.Length - 1).Value, 0, True)
    Return True
  End Function

  Private Function LoadDBParams() As OleDb.OleDbParameter()
    Dim oParams As New ArrayList()
    oParams.Add(BuildParam(OleDb.OleDbType.Integer, mPropertyID, "@PropertyID", ParameterDirection.Input, 0))
    oParams.Add(BuildParam(OleDb.OleDbType.Integer, mURDID, "@URDID", ParameterDirection.Input, 0))
    oParams.Add(BuildParam(OleDb.OleDbType.VarChar, mPropertyName, "@PropertyName", ParameterDirection.Input, 0))
    oParams.Add(BuildParam(OleDb.OleDbType.VarChar, mPropertyValue, "@PropertyValue", ParameterDirection.Input, 0))
    ' The enum goes out as its integer, the same form the DataRow constructor reads back.
    oParams.Add(BuildParam(OleDb.OleDbType.Integer, CInt(mPropertyType), "@PropertyType", ParameterDirection.Input, 0))
    ' Records the current user from DT with each save.
    oParams.Add(BuildParam(OleDb.OleDbType.Integer, DT.GetUsr().RefID, "@UserID", ParameterDirection.Input, 0))
    oParams.Add(BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0))
    ' The procedure fills this output slot, and Save reads it after the call succeeds.
    oParams.Add(BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
    ' ToArray keeps the order in which parameters were added.
    Return oParams.ToArray(GetType(OleDb.OleDbParameter))
  End Function

End Class
