' Holds the notes window's saved size, position and which note categories its filter shows, as one
' object that frmNotesHolder writes to and reads back from a binary settings file. The form copies
' its bounds into FormSize and Location as the window moves or resizes, and hands this object to
' the notes control to set or read its filters. Each property is a plain get and set over its
' backing field, with no checks.
Imports System.Drawing
<Serializable()> Public Class NotesHolderSettings
    ''' <summary>
    ''' Size and location start as empty structures until the form assigns them; the binder in
    ''' frmNotesHolder accepts only this class, Size and Point, so a stored field of another
    ''' non-primitive type would make reading the file throw.
    ''' </summary>
    Private mSize As System.Drawing.Size
    Private mLocation As System.Drawing.Point
    ''' <summary>
    ''' Only the unit and unit account categories start visible. These initializers run for a new
    ''' object, but a deserialized one takes the stored values instead.
    ''' </summary>
    Private mShowUnitNotes As Boolean = True
    Private mShowUnitAccountNotes As Boolean = True
    Private mShowViolationNotes As Boolean = False
    Private mShowMaintenanceNotes As Boolean = False
    Private mShowDelinquencyNotes As Boolean = False
    Private mShowArchitecturalNotes As Boolean = False
    ''' <summary>
    ''' This field backs ShowNotesForClosedItems despite the shorter name, and the binary file
    ''' stores fields by their field name, so renaming it drops saved values.
    ''' </summary>
    Private mShowClosedNotes As Boolean = False
    Public Property FormSize() As Size
        Get
            Return mSize
        End Get
        Set(ByVal Value As Size)
            mSize = Value
        End Set
    End Property
    Public Property Location() As Point
        Get
            Return mLocation
        End Get
        Set(ByVal Value As Point)
            mLocation = Value
        End Set
    End Property
    Public Property ShowUnitNotes() As Boolean
        Get
            Return mShowUnitNotes
        End Get
        Set(ByVal Value As Boolean)
            mShowUnitNotes = Value
        End Set
    End Property
    Public Property ShowUnitAccountNotes() As Boolean
        Get
            Return mShowUnitAccountNotes
        End Get
        Set(ByVal Value As Boolean)
            mShowUnitAccountNotes = Value
        End Set
    End Property
    Public Property ShowViolationNotes() As Boolean
        Get
            Return mShowViolationNotes
        End Get
        Set(ByVal Value As Boolean)
            mShowViolationNotes = Value
        End Set
    End Property
    Public Property ShowMaintenanceNotes() As Boolean
        Get
            Return mShowMaintenanceNotes
        End Get
        Set(ByVal Value As Boolean)
            mShowMaintenanceNotes = Value
        End Set
    End Property
    Public Property ShowDelinquencyNotes() As Boolean
        Get
            Return mShowDelinquencyNotes
        End Get
        Set(ByVal Value As Boolean)
            mShowDelinquencyNotes = Value
        End Set
    End Property
    Public Property ShowArchitecturalNotes() As Boolean
        Get
            Return mShowArchitecturalNotes
        End Get
        Set(ByVal Value As Boolean)
            mShowArchitecturalNotes = Value
        End Set
    End Property
    Public Property ShowNotesForClosedItems() As Boolean
        Get
            Return mShowClosedNotes
        End Get
        Set(ByVal Value As Boolean)
            mShowClosedNotes = Value
        End Set
    End Property
End Class
