' Represents a violation row joined with its category, item, unit, group, customer and print
' template data, together with the notes recorded for that violation. The DataRow constructor
' copies the row's columns and then calls LoadNotes. LoadNotes filters a separately supplied notes
' table by this violation's ID and builds the Notes list and the combined AllNotes text in one
' pass. The orig and bp print and template values are loaded from the same columns, so both sets
' start equal and differ only when a caller sets one of them.
Imports AlmeVo

Public Class ViolationBP

#Region "Variables"
    Private mViolationID As Integer
    Private mViolationDate As Date
    Private mOrigPrint As Boolean     'this is the amount perscribed from the orignal business process
    Private mCatName As String
    Private mItemName As String
    Private mUnitID As Integer
    Private mUnitNumber As String
    Private mUnitNameSingular As String
    Private mDisplayName As String       'display name from tblunits, supercedes mUnitNumber
    Private mGroupID As Integer
    Private mGroupName As String
    Private mCustName As String
    Private mAddress1 As String
    Private mStatus As AlmeVo.Enums.ViolationStatuses ' 1 = Active, 2 = Reversed, 3 = Paid-In-Full
    Private mNextActionDate As Date
    Private mOrigTemplateID As Integer
    Private mOrigTemplateName As String     'this is the orig workflow name from the bp
    Private mbpPrint As Boolean             'this is the perscribed print option from the bp - BP DRIVEN
    Private mbpTemplateID As Integer
    Private mbpTemplateName As String       'this is the perscribed workflow from the bp - BP DRIVEN
    Private mInspector As String

    ''' <summary>
    ''' Starts as an empty list, so on an object built with the default constructor MostRecentNote
    ''' returns an empty string and AllNotes stays empty.
    ''' </summary>
    Private mARNotes As New ArrayList
    Private mNotesLoaded As Boolean = False
    Private mAllNotes As String = ""
#End Region

#Region "Properties"
    ''' <summary>
    ''' The public setter replaces the list without rebuilding AllNotes, so after an assignment the
    ''' two can disagree; only LoadNotes fills both together.
    ''' </summary>
    Property Notes() As ArrayList
        Get
            Return mARNotes
        End Get
        Set(ByVal Value As ArrayList)
            mARNotes = Value
        End Set
    End Property
    Public ReadOnly Property AllNotes() As String
        Get
            Return mAllNotes
        End Get
    End Property
    ''' <summary>
    ''' Returns the first entry of the notes list, in the row order that LoadNotes received from its
    ''' Select call; no sorting happens here. Every entry must be an OtherNote, or the cast fails.
    ''' </summary>
    Public ReadOnly Property MostRecentNote() As String
        Get
            If mARNotes.Count > 0 Then
                Return CType(mARNotes(0), OtherNote).Note
            Else
                Return ""
            End If
        End Get
    End Property
    Public Property Inspector() As String
        Get
            Return mInspector
        End Get
        Set(ByVal Value As String)
            mInspector = Value
        End Set
    End Property
    Public Property CustomerName() As String
        Get
            Return mCustName
        End Get
        Set(ByVal Value As String)
            mCustName = Value
        End Set
    End Property
    Public Property ViolationID() As Integer
        Get
            Return mViolationID
        End Get
        Set(ByVal Value As Integer)
            mViolationID = Value
        End Set
    End Property
    Public Property ViolationDate() As Date
        Get
            Return mViolationDate
        End Get
        Set(ByVal Value As Date)
            mViolationDate = Value
        End Set
    End Property
    Public Property OrigPrint() As Boolean
        Get
            Return mOrigPrint
        End Get
        Set(ByVal Value As Boolean)
            mOrigPrint = Value
        End Set
    End Property
    Public Property CategoryName() As String
        Get
            Return mCatName
        End Get
        Set(ByVal Value As String)
            mCatName = Value
        End Set
    End Property
    Public Property ItemName() As String
        Get
            Return mItemName
        End Get
        Set(ByVal Value As String)
            mItemName = Value
        End Set
    End Property
    Public Property UnitID() As Integer
        Get
            Return mUnitID
        End Get
        Set(ByVal Value As Integer)
            mUnitID = Value
        End Set
    End Property
    Public Property UnitNumber() As String
        Get
            Return mUnitNumber
        End Get
        Set(ByVal Value As String)
            mUnitNumber = Value
        End Set
    End Property
    Public Property UnitNameSingular() As String
        Get
            Return mUnitNameSingular
        End Get
        Set(ByVal Value As String)
            mUnitNameSingular = Value
        End Set
    End Property
    Public Property DisplayName() As String
        Get
            Return mDisplayName
        End Get
        Set(ByVal Value As String)
            mDisplayName = Value
        End Set
    End Property
    Public Property GroupID() As Integer
        Get
            Return mGroupID
        End Get
        Set(ByVal Value As Integer)
            mGroupID = Value
        End Set
    End Property
    Public Property GroupName() As String
        Get
            Return mGroupName
        End Get
        Set(ByVal Value As String)
            mGroupName = Value
        End Set
    End Property
    Public Property Address1() As String
        Get
            Return mAddress1
        End Get
        Set(ByVal Value As String)
            mAddress1 = Value
        End Set
    End Property
    Public Property Status() As AlmeVo.Enums.ViolationStatuses
        Get
            Return mStatus
        End Get
        Set(ByVal Value As AlmeVo.Enums.ViolationStatuses)
            mStatus = Value
        End Set
    End Property
    Public Property NextActionDate() As Date
        Get
            Return mNextActionDate
        End Get
        Set(ByVal Value As Date)
            mNextActionDate = Value
        End Set
    End Property
    Public Property OrigTemplateID() As Integer
        Get
            Return mOrigTemplateID
        End Get
        Set(ByVal Value As Integer)
            mOrigTemplateID = Value
        End Set
    End Property
    Public Property OrigTemplateName() As String
        Get
            Return mOrigTemplateName
        End Get
        Set(ByVal Value As String)
            mOrigTemplateName = Value
        End Set
    End Property


    Public Property bpPrint() As Boolean
        Get
            Return mbpPrint
        End Get
        Set(ByVal Value As Boolean)
            mbpPrint = Value
        End Set
    End Property
    Public Property bpTemplateID() As Integer
        Get
            Return mbpTemplateID
        End Get
        Set(ByVal Value As Integer)
            mbpTemplateID = Value
        End Set
    End Property
    Public Property bpTemplateName() As String
        Get
            Return mbpTemplateName
        End Get
        Set(ByVal Value As String)
            mbpTemplateName = Value
        End Set
    End Property

#End Region

#Region "Constructor"


    Public Sub New()
    End Sub


    ''' <summary>
    ''' Columns are read by name without existence checks, so the row must carry each one. Print,
    ''' PrintTemplateID and PrintTemplateName are each read twice, filling the orig and the bp
    ''' fields with the same values. Notes are loaded last because LoadNotes filters on
    ''' mViolationID, which must already be set.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByVal dtNotes As DataTable)
        mViolationID = AlmeVo.xNullFunctions.iNull(dr("ViolationID"))
        mViolationDate = AlmeVo.xNullFunctions.dNull(dr("ViolationDate"))
        mOrigPrint = AlmeVo.xNullFunctions.bNull(dr("Print"))
        mCatName = AlmeVo.xNullFunctions.sNull(dr("VCatName"))
        mItemName = AlmeVo.xNullFunctions.sNull(dr("VItemName"))
        mUnitID = AlmeVo.xNullFunctions.iNull(dr("UnitID"))
        mUnitNumber = AlmeVo.xNullFunctions.sNull(dr("UnitNumber"))
        mUnitNameSingular = AlmeVo.xNullFunctions.sNull(dr("UnitNameSingular"))
        mDisplayName = AlmeVo.xNullFunctions.sNull(dr("DisplayName"))
        mGroupID = AlmeVo.xNullFunctions.iNull(dr("GroupID"))
        mGroupName = AlmeVo.xNullFunctions.sNull(dr("GroupName"))
        mCustName = AlmeVo.xNullFunctions.sNull(dr("CustomerName"))
        mAddress1 = AlmeVo.xNullFunctions.sNull(dr("Address1"))
        mStatus = AlmeVo.xNullFunctions.iNull(dr("Status"))
        mNextActionDate = AlmeVo.xNullFunctions.dNull(dr("NextActionDate"))
        mOrigTemplateID = AlmeVo.xNullFunctions.iNull(dr("PrintTemplateID"))
        mOrigTemplateName = AlmeVo.xNullFunctions.sNull(dr("PrintTemplateName"))
        mbpPrint = AlmeVo.xNullFunctions.bNull(dr("Print"))
        mbpTemplateID = AlmeVo.xNullFunctions.iNull(dr("PrintTemplateID"))
        mbpTemplateName = AlmeVo.xNullFunctions.sNull(dr("PrintTemplateName"))
        mInspector = AlmeVo.xNullFunctions.sNull(dr("Inspector"))

        LoadNotes(dtNotes)
    End Sub

    ''' <summary>
    ''' Rebuilds the notes from scratch, so a second call replaces the earlier list and text rather
    ''' than appending to them. A Nothing table fails on the Select call.
    ''' </summary>
    Private Sub LoadNotes(ByVal dtNotes As DataTable)       'picks up the notes from violationnotes table

        mAllNotes = ""

        mNotesLoaded = True
        mARNotes = New ArrayList

        ' Keeps only the rows whose ViolationID equals this violation's ID, so notes of other
        ' violations in the shared table are skipped. With no matching row, the list stays empty
        ' and AllNotes stays an empty string.
        Dim drlist() As DataRow = dtNotes.Select("ViolationID = " & xNullFunctions.iNull(mViolationID, 1))
        For Each dr As DataRow In drlist
            Dim On1 As New OtherNote(dr)
            mARNotes.Add(On1)
            ' Each note is followed by a line break, including the last, so two notes "A" and "B"
            ' give "A", CrLf, "B", CrLf.
            mAllNotes &= On1.Note & vbCrLf
        Next

    End Sub


#End Region



End Class
