' Holds one import type's settings: its ID, display name, target table name, identity field and
' enum value. All five are set by the constructor. Only the table name and identity field can be
' changed later, and the name can be read only through ToString.
Imports DataCore.DataObjects
Imports DataCore.DataManagers

Public Class ImportTypeObject
#Region "Private Members"
    Private mImportTypeID As Integer = 0
    Private mImportTypeName As String = ""
    Private mTableName As String = ""
    Private mIdentityField As String = ""
    Private mImportTypeEnum As Globals.ImportTypes
#End Region
#Region "Constructors"
    ''' <summary>
    ''' The arguments come in the order name, ID, table, identity, enum, which is not the field
    ''' order. Positional callers must pass the name before the ID.
    ''' </summary>
    Public Sub New(ByVal sImportTypeName As String,
                   ByVal iImportTypeID As Integer,
                   ByVal sTableName As String,
                   ByVal sIdentity As String,
                   ByVal iImporttype As Globals.ImportTypes)

        mImportTypeID = iImportTypeID
        mImportTypeName = sImportTypeName

        mTableName = sTableName
        mIdentityField = sIdentity
        mImportTypeEnum = iImporttype
    End Sub
#End Region

#Region "Properties"
    Public Property TableName() As String
        Get
            Return mTableName
        End Get
        Set(ByVal Value As String)
            mTableName = Value
        End Set
    End Property
    Public Property TableIdentityField() As String
        Get
            Return mIdentityField
        End Get

        Set(ByVal Value As String)
            mIdentityField = Value
        End Set
    End Property
    Public ReadOnly Property ImportTypeEnum() As Globals.ImportTypes
        Get
            Return mImportTypeEnum
        End Get
    End Property
    Public ReadOnly Property ImportTypeID() As Integer
        Get
            Return mImportTypeID
        End Get
    End Property
#End Region

#Region "Overrides"

    ''' <summary>
    ''' Returns the import type name, so converting this object to text shows that name instead of
    ''' the class name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mImportTypeName
    End Function
#End Region
End Class
