' Holds one stored value of an attribute for a particular object, identified by attribute ID,
' object type and RefID, with the value kept as text. There is no DataRow constructor: callers set
' the properties and call Save. Save sends them to the SaveAttributeData stored procedure and
' reads a new ID back from the trailing output parameter.
Imports AlmeVo
Imports SharedObjects

Public Class AttributeData

    Private mID As Integer
    Private mAttributeID As Integer
    Private mObjectType As Enums.ObjectTypes
    Private mRefID As Integer
    Private mAttributeData As String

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

    Public Property AttributeID() As Integer
        Get
            Return mAttributeID
        End Get
        Set(ByVal value As Integer)
            mAttributeID = value
        End Set
    End Property

    Public Property ObjectType() As Enums.ObjectTypes
        Get
            Return mObjectType
        End Get
        Set(ByVal value As Enums.ObjectTypes)
            mObjectType = value
        End Set
    End Property

    Public Property RefID() As Integer
        Get
            Return mRefID
        End Get
        Set(ByVal value As Integer)
            mRefID = value
        End Set
    End Property

    Public Property AttributeData() As String
        Get
            Return mAttributeData
        End Get
        Set(ByVal value As String)
            mAttributeData = value
        End Set
    End Property

    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Dim dbParams As New ArrayList
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mID, "@ID", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mAttributeID, "@AttributeID", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mObjectType, "@ObjectType", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mRefID, "@RefID", ParameterDirection.Input))
        ' Sent as LongVarChar with no length argument, unlike the sized VarChar fields in
        ' Attribute and AttributeCategory.
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mAttributeData, "@AttributeData", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@EmployeeID", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        Return dbParams.ToArray(GetType(OleDb.OleDbParameter))
    End Function

    ''' <summary>
    ''' Stores the output ID only when mID was 0, so a new record gets its ID while an existing one
    ''' keeps it. Failures and exceptions return False with eMsg set.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Try
            Dim params As OleDb.OleDbParameter() = LoadDBParams()
            If DT.ExecuteSP("[SaveAttributeData]", params, eMsg) Then
                If mID = 0 Then
                    mID = xNullFunctions.iNull(params(params.Length - 1).Value)
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try

        Return True
    End Function


End Class
