' Stores a serializable set of options for a notes report: which of eight columns appear, in what
' order, which record kinds to include, a security level, date filtering and display flags. The
' column layout is kept as two parallel digit strings. SetColumns writes those strings from a
' checked list box, and LoadCLST rebuilds the list box from them. GetColumnName then turns a
' column header into the SQL select expression for it, by its position in the matching arrays.
Imports AlmeVo.xNullFunctions
Imports ControlsLib

<Serializable()> _
Public Class NoteReportSettings

#Region "my declarations"
    Public Enum SecurityTypes
        All
        PublicPlusBoard
        PublicOnly
        InternalOnly
    End Enum

    ''' <summary>
    ''' mFieldNames and mColumnNames are index-aligned. Position i in one must describe the same
    ''' column as position i in the other, so entries must be added or reordered in both together.
    ''' </summary>
    Private mFieldNames() As String = New String() {"Type", "Item", "Address", "Unit #", "Note", "Note Date", "Author", "Category"}
    Private mColumnNames() As String = New String() {"'XXX' AS [Type]", "'XXX' AS Item", "u.Address1 AS Address", "u.UnitNumber AS [Unit #]", "n.Note", "n.NoteDate AS [Date]", "e.FirstName + ' ' + e.LastName AS Author", "c.CategoryName AS Category"}
    ''' <summary>
    ''' Each character is one mFieldNames index in display order. This single-digit encoding relies
    ''' on there being at most ten fields.
    ''' </summary>
    Private mFieldOrder As String = "01234567"
    ''' <summary>
    ''' Parallel to mFieldOrder: the character at position i is "1" when the column at that position
    ''' is shown, and "0" when it is not.
    ''' </summary>
    Private mFieldSelect As String = "11111111"
    Private mClient As Boolean = True
    Private mClientContact As Boolean = False
    Private mUnit As Boolean = False
    Private mUnitAccount As Boolean = False
    Private mWrapNoteColumn As Boolean = True
    Private mAltRowColor As Boolean = True
    Private mDateRange As Integer = 0
    Private mSinceDate As Date = dNull()
    Private mSecType As SecurityTypes = SecurityTypes.PublicPlusBoard
#End Region

    Public Property Client() As Boolean
        Get
            Return mClient
        End Get
        Set(ByVal Value As Boolean)
            mClient = Value
        End Set
    End Property

    Public Property ClientContact() As Boolean
        Get
            Return mClientContact
        End Get
        Set(ByVal Value As Boolean)
            mClientContact = Value
        End Set
    End Property

    Public Property Unit() As Boolean
        Get
            Return mUnit
        End Get
        Set(ByVal Value As Boolean)
            mUnit = Value
        End Set
    End Property

    Public Property UnitAccount() As Boolean
        Get
            Return mUnitAccount
        End Get
        Set(ByVal Value As Boolean)
            mUnitAccount = Value
        End Set
    End Property

    Public Property SecType() As SecurityTypes
        Get
            Return mSecType
        End Get
        Set(ByVal Value As SecurityTypes)
            mSecType = Value
        End Set
    End Property

    Public Property WrapNoteColumn() As Boolean
        Get
            Return mWrapNoteColumn
        End Get
        Set(ByVal Value As Boolean)
            mWrapNoteColumn = Value
        End Set
    End Property

    Public Property AltRowColor() As Boolean
        Get
            Return mAltRowColor
        End Get
        Set(ByVal Value As Boolean)
            mAltRowColor = Value
        End Set
    End Property

    Public Property DateRange() As Integer
        Get
            Return mDateRange
        End Get
        Set(ByVal Value As Integer)
            mDateRange = Value
        End Set
    End Property

    Public Property SinceDate() As Date
        Get
            Return mSinceDate
        End Get
        Set(ByVal Value As Date)
            mSinceDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds both layout strings from the list's current order and check states. For example, a
    ''' list of Item (unchecked) then Type (checked) and so on gives an order of "10234567" and a
    ''' selection of "01111111".
    ''' </summary>
    Public Sub SetColumns(ByVal clst As TGCheckedListBox)
        mFieldOrder = ""
        mFieldSelect = ""

        For i As Integer = 0 To clst.Items.Count - 1
            Dim ColumnName As String = clst.Items(i).ToString
            Dim Index As Integer = Array.IndexOf(mFieldNames, ColumnName)

            mFieldOrder &= Index.ToString
            mFieldSelect &= IIf(clst.GetItemChecked(i), "1", "0")
        Next i
    End Sub

    ''' <summary>
    ''' Reads each character pair back as an integer index and a Boolean, relying on VB's implicit
    ''' string conversions. Any exception is swallowed, so a bad string leaves the list partly
    ''' filled instead of failing.
    ''' </summary>
    Public Sub LoadCLST(ByRef clst As TGCheckedListBox)
        clst.Items.Clear()

        Try
            For i As Integer = 0 To mFieldOrder.Length - 1
                Dim Index As Integer = mFieldOrder.Substring(i, 1)
                Dim Checked As Boolean = mFieldSelect.Substring(i, 1)
                clst.Items.Add(mFieldNames(Index), Checked)
            Next i
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The header must be one of mFieldNames. Otherwise IndexOf returns -1 and the array access
    ''' throws.
    ''' </summary>
    Public Function GetColumnName(ByVal hdr As String) As String
        Dim Index As Integer = Array.IndexOf(mFieldNames, hdr)
        Return mColumnNames(Index)
    End Function
End Class
