''' <summary>
''' Holds a list of column layout entries and a flag for showing column prefix options, and is
''' marked Serializable so it can be serialized as one object graph. The Columns property hands out
''' the list itself, so callers add ColSetting items to it directly. Nothing here checks what type
''' an element is, and each element must itself be serializable for serialization to succeed. Each
''' ColSetting pairs a column name with a display name, a display index and a visibility flag,
''' starting with empty names, index 0 and visible set to True.
''' </summary>
<Serializable()> Public Class ColumnSettings
    Private ar As New ArrayList
    Private mShowColumnPrefixOptions As Boolean = False
    Sub New()
    End Sub
    Public Property Columns() As ArrayList
        Get
            Return ar
        End Get
        Set(ByVal Value As ArrayList)
            ar = Value
        End Set
    End Property
    Public Property ShowColumnPrefixOptions() As Boolean
        Get
            Return Me.mShowColumnPrefixOptions
        End Get
        Set(ByVal Value As Boolean)
            Me.mShowColumnPrefixOptions = Value
        End Set
    End Property
    <Serializable()> Public Class ColSetting
        Private mColName As String = ""
        Private mDisplayIndex As Integer = 0
        Private mVisible As Boolean = True
        Private mDisplayName As String = ""
        Sub New()
        End Sub
        Public Property ColumnName() As String
            Get
                Return Me.mColName
            End Get
            Set(ByVal Value As String)
                Me.mColName = Value
            End Set
        End Property
        Public Property DisplayIndex() As Integer
            Get
                Return Me.mDisplayIndex
            End Get
            Set(ByVal Value As Integer)
                Me.mDisplayIndex = Value
            End Set
        End Property
        Public Property DisplayName() As String
            Get
                Return Me.mDisplayName
            End Get
            Set(ByVal Value As String)
                Me.mDisplayName = Value
            End Set
        End Property
        Public Property Visible() As Boolean
            Get
                Return Me.mVisible
            End Get
            Set(ByVal Value As Boolean)
                Me.mVisible = Value
            End Set
        End Property
    End Class
End Class
