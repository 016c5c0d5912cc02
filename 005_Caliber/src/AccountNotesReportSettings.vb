' Holds the choices for an account notes report as a serializable settings object. It records
' which note sources to include, whether closed notes are included, a permission filter, flags for
' column wrapping and alternating colours, and the available and chosen column lists. Every member
' is a plain field behind a get/set property with no validation, so callers must keep the values
' consistent. Unit notes, unit-account notes, wrapping and alternating colours start on, and the
' other note sources and closed notes start off.
Imports SharedObjects
Imports System.Linq

''' <summary>
''' Because the class is marked serializable, its private fields rather than its properties are what
''' get written, so renaming or retyping a field changes the stored form.
''' </summary>
<Serializable()>
Public Class AccountNotesReportSettings
    ''' <summary>
    ''' Members take the values 0 to 3 in declaration order, and reordering or inserting members
    ''' changes what stored numbers map to.
    ''' </summary>
    Public Enum PermissionTypes
        All
        PublicBoard
        PublicOnly
        InternalOnly
    End Enum

    Private mUnitNotes As Boolean = True
    Private mUnitAccountNotes As Boolean = True
    Private mViolationNotes As Boolean = False
    Private mMaintenanceNotes As Boolean = False
    Private mDelinquencyNotes As Boolean = False
    Private mArchitecturalNotes As Boolean = False
    Private mIncludeClosedNotes As Boolean = False
    Private mPermissions As PermissionTypes = PermissionTypes.All
    Private mWrapColumn As Boolean = True
    Private mAltColors As Boolean = True
    ''' <summary>
    ''' Columns and SelectedColumns start with the same six names but as two separate lists, so
    ''' editing one does not at first affect the other.
    ''' </summary>
    Private mColumns As List(Of String) = New List(Of String)({"Type", "Item", "Note", "Note Date", "Author", "Category"})
    Private mSelectedColumns As List(Of String) = New List(Of String)({"Type", "Item", "Note", "Note Date", "Author", "Category"})

    Public Property UnitNotes As Boolean
        Get
            Return mUnitNotes
        End Get
        Set(value As Boolean)
            mUnitNotes = value
        End Set
    End Property

    Public Property UnitAccountNotes As Boolean
        Get
            Return mUnitAccountNotes
        End Get
        Set(value As Boolean)
            mUnitAccountNotes = value
        End Set
    End Property

    Public Property ViolationNotes As Boolean
        Get
            Return mViolationNotes
        End Get
        Set(value As Boolean)
            mViolationNotes = value
        End Set
    End Property

    Public Property MaintenanceNotes As Boolean
        Get
            Return mMaintenanceNotes
        End Get
        Set(value As Boolean)
            mMaintenanceNotes = value
        End Set
    End Property

    Public Property DelinquencyNotes As Boolean
        Get
            Return mDelinquencyNotes
        End Get
        Set(value As Boolean)
            mDelinquencyNotes = value
        End Set
    End Property

    Public Property ArchitecturalNotes As Boolean
        Get
            Return mArchitecturalNotes
        End Get
        Set(value As Boolean)
            mArchitecturalNotes = value
        End Set
    End Property

    Public Property IncludeClosedNotes As Boolean
        Get
            Return mIncludeClosedNotes
        End Get
        Set(value As Boolean)
            mIncludeClosedNotes = value
        End Set
    End Property

    Public Property Permissions As PermissionTypes
        Get
            Return mPermissions
        End Get
        Set(value As PermissionTypes)
            mPermissions = value
        End Set
    End Property

    Public Property WrapColumn As Boolean
        Get
            Return mWrapColumn
        End Get
        Set(value As Boolean)
            mWrapColumn = value
        End Set
    End Property

    Public Property AltColors As Boolean
        Get
            Return mAltColors
        End Get
        Set(value As Boolean)
            mAltColors = value
        End Set
    End Property

    ''' <summary>
    ''' The getter hands out the live list and the setter keeps the given reference as is, so edits
    ''' to a returned or assigned list change these settings directly, and Nothing is accepted.
    ''' </summary>
    Public Property Columns As List(Of String)
        Get
            Return mColumns
        End Get
        Set(value As List(Of String))
            mColumns = value
        End Set
    End Property

    Public Property SelectedColumns As List(Of String)
        Get
            Return mSelectedColumns
        End Get
        Set(value As List(Of String))
            mSelectedColumns = value
        End Set
    End Property
End Class
