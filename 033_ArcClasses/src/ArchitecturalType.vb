' Holds one architectural type, made of an ID and a display name, which is loaded from a DataRow
' and saved through the SaveArchitecturalType procedure. That procedure hands back an ID, which
' Save stores.
Imports AlmeVo.BuildParam
Imports xNullFunctions = AlmeVo.xNullFunctions


Public Class ArchitecturalType
    Private mID As Integer = 0
    Private mArcTypeName As String = ""
    Private mIsDeleted As Boolean = False
#Region "Constructors/Destroyers"
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Needs ID and ArchitecturalType columns; IsDeleted is not read and stays False.
    ''' </summary>
    Public Sub New(ByVal rr As DataRow)
        mID = xNullFunctions.iNull(rr("ID"), 0, True)
        mArcTypeName = xNullFunctions.sNull(rr("ArchitecturalType"), 0, True)

    End Sub
#End Region
#Region "Properties"
    Public Property ArcTypeName As String
        Get
            Return mArcTypeName
        End Get
        Set(value As String)
            mArcTypeName = value
        End Set
    End Property
    Public Property IsDeleted() As Boolean

        Get
            Return mIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            mIsDeleted = Value
        End Set

    End Property
#End Region
#Region "Overrides"
    ''' <summary>
    ''' Returns the name, so controls that show objects through ToString list the type by its name.
    ''' </summary>
    Public Overrides Function toString() As String
        Return mArcTypeName
    End Function
#End Region
#Region "Methods"
    Private Function LoadDBParams() As OleDb.OleDbParameter()
        ' @NewID is the output parameter and must stay last, because Save reads it by index.
        Dim alParamList As New ArrayList From {BuildParam(OleDb.OleDbType.Integer, mID, "@ID", ParameterDirection.Input, 0), BuildParam(OleDb.OleDbType.VarChar, mArcTypeName, "@ArchitecturalType", ParameterDirection.Input, 255), BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0), BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0), BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)}

        Return alParamList.ToArray(GetType(OleDb.OleDbParameter))


    End Function
    Public Function Save(ByRef erMsg As String) As Boolean
        Try

            Dim pc As OleDb.OleDbParameter() = LoadDBParams()
            If Not Common_Objects.Globals.DT.ExecuteSP("[SaveArchitecturalType]", pc, erMsg) Then Return False

            mID = xNullFunctions.iNull(pc(pc.Length - 1).Value, 0, True)
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True

    End Function
#End Region


End Class
