' Holds one note attached to another record, which is identified by a reference ID and an object
' type, and writes that note to the Notes table. A new note comes from the type-only constructor
' with ID 0, while a loaded note comes from a DataRow whose columns are read through the
' xNullFunctions helpers. Save chooses INSERT or UPDATE by whether the ID is positive. Both
' statements record the current global user's RefID, as CreatedBy on insert and as ModifiedBy on
' update.
Imports AlmeVo

Public Class OtherNote

#Region " Object Variables "
    Private mID As Integer = 0
    Private mRefID As Integer = 0
    Private mRefType As Enums.ObjectTypes
    ''' <summary>
    ''' New notes are stamped with the time the object was created, unless NoteDate is set later.
    ''' </summary>
    Private mDate As DateTime = Now()
    ''' <summary>
    ''' A new note starts at -1, but a row with a null Type loads as 0.
    ''' </summary>
    Private mTypeID As Integer = -1
    Private mTypeName As String = ""
    Private mSubject As String = ""
    Private mNote As String = ""
    Private mTrack As Boolean = True
    Private mPrint As Boolean = True
    Private mAuthorID As Integer = 0
#End Region

#Region " Object Properties "
    Public Property TypeID() As Integer
        Get
            Return mTypeID
        End Get
        Set(ByVal value As Integer)
            mTypeID = value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal Value As Integer)
            mID = Value
        End Set
    End Property

    Public Property RefID() As Integer
        Get
            Return mRefID
        End Get
        Set(ByVal Value As Integer)
            mRefID = Value
        End Set
    End Property

    Public Property NoteDate() As DateTime
        Get
            Return mDate
        End Get
        Set(ByVal value As DateTime)
            ' For a DateTime, Nothing means DateTime.MinValue, so that value is stored unchanged.
            ' Any other value is rebuilt from its short date and short time strings, which drops
            ' seconds under typical formats; for example, 14:35:27 becomes 14:35.
            If value <> Nothing Then
                mDate = CDate(value.ToShortDateString + " " + value.ToShortTimeString)
            Else
                mDate = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The property is private, so the reference type is fixed by whichever constructor built the
    ''' note.
    ''' </summary>
    Private Property RefType() As Enums.ObjectTypes
        Get
            Return mRefType
        End Get
        Set(ByVal Value As Enums.ObjectTypes)
            mRefType = Value
        End Set
    End Property

    Public Property TypeName() As String
        Get
            Return mTypeName
        End Get
        Set(ByVal Value As String)
            mTypeName = Value
        End Set
    End Property

    Public Property Subject() As String
        Get
            Return mSubject
        End Get
        Set(ByVal Value As String)
            mSubject = Value
        End Set
    End Property

    Public Property Note() As String
        Get
            Return mNote
        End Get
        Set(ByVal Value As String)
            mNote = Value
        End Set
    End Property

    Public Property Track() As Boolean
        Get
            Return mTrack
        End Get
        Set(ByVal Value As Boolean)
            mTrack = Value
        End Set
    End Property

    Public Property Print() As Boolean
        Get
            Return mPrint
        End Get
        Set(ByVal Value As Boolean)
            mPrint = Value
        End Set
    End Property

    Public Property AuthorID() As Integer
        Get
            Return mAuthorID
        End Get
        Set(ByVal Value As Integer)
            mAuthorID = Value
        End Set
    End Property
#End Region

#Region " Constructors / Destructors "

    ''' <summary>
    ''' Lets a note show its subject wherever it is converted to text, such as in a list.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mSubject
    End Function

    Public Sub New(ByVal iRefType As Enums.ObjectTypes)
        mRefType = iRefType
    End Sub

    Public Sub New(ByVal dr As DataRow)

        mID = xNullFunctions.iNull(dr("NoteID"), 0, True)
        mRefID = xNullFunctions.iNull(dr("RefID"), 0, True)
        ' A null RefType becomes 0 before the cast to the enum.
        mRefType = CType(CInt(xNullFunctions.iNull(dr("RefType"), 0, True)), Enums.ObjectTypes)
        mDate = xNullFunctions.dNull(dr("NoteDate"), 0, True)
        mTypeID = xNullFunctions.iNull(dr("Type"), 0, True)
        ' The row may come from a query that has no NoteTypeName column. Any failure here is
        ' swallowed and leaves TypeName empty.
        Try
            mTypeName = xNullFunctions.sNull(dr("NoteTypeName"), 0, True)
        Catch ex As Exception

        End Try

        mSubject = xNullFunctions.sNull(dr("Subject"), 0, True)
        mNote = xNullFunctions.sNull(dr("Note"), 0, True)
        mTrack = xNullFunctions.bNull(dr("Track"), 0, True)
        mPrint = xNullFunctions.bNull(dr("Print"), 0, True)
        ' AuthorID is filled from CreatedBy, but Save never writes AuthorID back.
        mAuthorID = xNullFunctions.iNull(dr("CreatedBy"), 0, True)
    End Sub

    Public Sub Save()
        ' sTable stays empty and is passed as-is to both DT calls.
        Dim sTable As String = ""
        Dim sQry As String = ""

        ' An ID of zero or below marks a note that has not been saved yet.
        If mID <= 0 Then
            ' Values are concatenated straight into the SQL text. CreatedBy comes from the
            ' logged-in user rather than from AuthorID.
            sQry = "INSERT INTO Notes (RefID, RefType, Type, Subject, Note, Track, [Print], CreatedBy, NoteDate) " & _
                "VALUES (" & _
                xNullFunctions.iNull(mRefID, 1, True) & ", " & _
                xNullFunctions.iNull(mRefType, 1, True) & ", " & _
                xNullFunctions.iNull(mTypeID, 1, True) & ", " & _
                xNullFunctions.sNull(mSubject, 1, True) & ", " & _
                xNullFunctions.sNull(mNote, 1, True) & ", " & _
                xNullFunctions.bNull(mTrack, 1, True) & ", " & _
                xNullFunctions.bNull(mPrint, 1, True) & ", " & _
                xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ", " & _
                xNullFunctions.dNull(mDate, 1, True) & ")"
            ' mID is passed along with the insert statement.
            Globals.DT.InsertUnique(sQry, sTable, mID)
        Else
            ' The update leaves CreatedBy alone and stamps ModifiedBy with the current user and
            ' LastModified with the present time, keyed on NoteID.
            sQry = "UPDATE Notes SET RefID = " & _
            xNullFunctions.iNull(mRefID, 1, True) & ", RefType = " & _
            xNullFunctions.iNull(mRefType, 1, True) & ", Type = " & _
            xNullFunctions.iNull(mTypeID, 1, True) & ", Subject = " & _
            xNullFunctions.sNull(mSubject, 1, True) & ", Note = " & _
            xNullFunctions.sNull(mNote, 1, True) & ", NoteDate = " & _
            xNullFunctions.dNull(mDate, 1, True) & ", Track = " & _
            xNullFunctions.bNull(mTrack, 1, True) & ", [Print] = " & _
            xNullFunctions.bNull(mPrint, 1, True) & ",ModifiedBy = " & _
            xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ", LastModified = " & _
            xNullFunctions.dNull(Now, 1, True) & " WHERE NoteID = " & _
            xNullFunctions.iNull(mID, 1, True)
            Globals.DT.Update(sQry, sTable)
        End If

    End Sub
#End Region

End Class
