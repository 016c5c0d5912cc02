' Represents a category of attributes tied to an object type, with a parent ID, name and display
' order. It follows the same pattern as Attribute. An instance is built from a DataRow or by
' setting properties, then saved through the SaveAttributeCategory stored procedure, with the new
' ID read from the final output parameter. Delete flags the row in AttributeCategories.
Imports AlmeVo
Imports SharedObjects

Public Class AttributeCategory

    Private mCategoryID As Integer
    Private mObjectType As Enums.ObjectTypes
    Private mParentID As Integer
    Private mCategoryName As String = ""
    Private mDisplayOrder As Integer

    Public Property CategoryID() As Integer
        Get
            Return mCategoryID
        End Get
        Set(ByVal value As Integer)
            mCategoryID = value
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

    Public Property ParentID() As Integer
        Get
            Return mParentID
        End Get
        Set(ByVal value As Integer)
            mParentID = value
        End Set
    End Property

    Public Property CategoryName() As String
        Get
            Return mCategoryName
        End Get
        Set(ByVal value As String)
            mCategoryName = value
        End Set
    End Property

    Public Property DisplayOrder() As Integer
        Get
            Return mDisplayOrder
        End Get
        Set(ByVal value As Integer)
            mDisplayOrder = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return mCategoryName
    End Function

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal dr As DataRow)
        MyBase.New()

        With dr
            mCategoryID = xNullFunctions.iNull(.Item("CategoryID"))
            ' The integer read here is assigned to the ObjectTypes enum without checking that it
            ' is a defined member.
            mObjectType = xNullFunctions.iNull(.Item("ObjectType"))
            mParentID = xNullFunctions.iNull(.Item("ParentID"))
            mCategoryName = xNullFunctions.sNull(.Item("CategoryName"))
            mDisplayOrder = xNullFunctions.iNull(.Item("DisplayOrder"))
        End With

    End Sub

    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Dim dbParams As New ArrayList
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mCategoryID, "@CategoryID", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mObjectType, "@ObjectType", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mParentID, "@ParentID", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mCategoryName, "@CategoryName", ParameterDirection.Input, 200))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mDisplayOrder, "@DisplayOrder", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@EmployeeID", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        Return dbParams.ToArray(GetType(OleDb.OleDbParameter))
    End Function

    ''' <summary>
    ''' An insert is recognised by mCategoryID being 0, and only then is the output ID stored;
    ''' otherwise the existing ID is kept. Failures and exceptions return False with the message in
    ''' eMsg.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Try
            Dim params As OleDb.OleDbParameter() = LoadDBParams()
            If DT.ExecuteSP("[SaveAttributeCategory]", params, eMsg) Then
                If mCategoryID = 0 Then
                    mCategoryID = xNullFunctions.iNull(params(params.Length - 1).Value)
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

    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim SQL As String = ""
        Try
            ' Marks the category deleted rather than removing it, stamping the server time and the
            ' current gUsr.RefID. Attributes under the category are not touched by this statement.
            SQL = "UPDATE AttributeCategories SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1) & " WHERE CategoryID = " & xNullFunctions.iNull(mCategoryID, 1)
            DT.Delete(SQL, eMsg, 0)
        Catch e As Exception
            eMsg = e.Message
            Return False
        End Try
        Return True
    End Function

End Class
