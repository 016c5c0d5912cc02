' Represents one attribute definition within a category, with its name, data type name, display
' order and, when present, a value typed according to that data type. Instances are built from a
' DataRow or filled directly, then saved by Save. Save sends the fields from LoadDBParams to the
' SaveAttribute stored procedure and picks up a new ID from the output parameter. Delete flags the
' row as deleted rather than removing it.
Imports AlmeVo
Imports SharedObjects

Public Class Attribute

    Private mAttributeID As Integer
    Private mCategoryID As Integer
    Private mAttribute As String = ""
    Private mDataType As String = ""
    Private mDisplayOrder As Integer
    Private mAttributeData As Object

    Public Property AttributeID() As Integer
        Get
            Return mAttributeID
        End Get
        Set(ByVal value As Integer)
            mAttributeID = value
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

    Public Property Attribute() As String
        Get
            Return mAttribute
        End Get
        Set(ByVal value As String)
            mAttribute = value
        End Set
    End Property

    Public Property DataType() As String
        Get
            Return mDataType
        End Get
        Set(ByVal value As String)
            mDataType = value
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

    Public Property AttributeData() As Object
        Get
            Return mAttributeData
        End Get
        Set(ByVal value As Object)
            mAttributeData = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the attribute name, so the object shows as its name wherever it is converted to
    ''' text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mAttribute
    End Function

    Public Sub New()
        MyBase.New()
    End Sub


    Public Sub New(ByVal dr As DataRow)
        MyBase.New()

        With dr
            mAttributeID = xNullFunctions.iNull(.Item("AttributeID"))
            mCategoryID = xNullFunctions.iNull(.Item("CategoryID"))
            mAttribute = xNullFunctions.sNull(.Item("Attribute"))
            mDataType = xNullFunctions.sNull(.Item("DataType"))
            mDisplayOrder = xNullFunctions.iNull(.Item("DisplayOrder"))
            ' The data type is compared case-insensitively to choose the conversion. For example,
            ' a DataType of "Money" lowers to "money" and yields a Decimal, while an unrecognised
            ' type such as "text" falls back to a string. Without an AttributeData column the
            ' value is an empty string, whatever the type.
            If .Table.Columns.Contains("AttributeData") Then
                Select Case mDataType.ToLower
                    Case "string"
                        mAttributeData = xNullFunctions.sNull(.Item("AttributeData"))
                    Case "integer"
                        mAttributeData = CInt(xNullFunctions.iNull(.Item("AttributeData")))
                    Case "boolean"
                        mAttributeData = CBool(xNullFunctions.bNull(.Item("AttributeData")))
                    Case "date"
                        mAttributeData = CDate(xNullFunctions.dNull(.Item("AttributeData")))
                    Case "decimal", "money"
                        mAttributeData = CDec(xNullFunctions.decNull(.Item("AttributeData")))
                    Case Else
                        mAttributeData = xNullFunctions.sNull(.Item("AttributeData"))
                End Select
            Else
                mAttributeData = ""
            End If
        End With

    End Sub

    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Dim dbParams As New ArrayList
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mAttributeID, "@AttributeID", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mCategoryID, "@CategoryID", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAttribute, "@Attribute", ParameterDirection.Input, 200))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mDataType, "@DataType", ParameterDirection.Input, 50))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mDisplayOrder, "@DisplayOrder", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@EmployeeID", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        Return dbParams.ToArray(GetType(OleDb.OleDbParameter))
    End Function

    ''' <summary>
    ''' Returns False with eMsg set when the procedure reports failure or any exception is thrown. A
    ''' new ID is copied back only when mAttributeID was 0, so saving an existing attribute keeps
    ''' its ID.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Try
            Dim params As OleDb.OleDbParameter() = LoadDBParams()
            If DT.ExecuteSP("[SaveAttribute]", params, eMsg) Then
                If mAttributeID = 0 Then
                    mAttributeID = xNullFunctions.iNull(params(params.Length - 1).Value)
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
            ' Soft delete: the row stays in Attributes with IsDeleted set to 1, the server time in
            ' LastModified and gUsr.RefID in ModifiedBy.
            SQL = "UPDATE Attributes SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1) & " WHERE AttributeID = " & xNullFunctions.iNull(mAttributeID, 1)
            DT.Delete(SQL, eMsg, 0)
        Catch e As Exception
            eMsg = e.Message
            Return False
        End Try
        Return True
    End Function

End Class
