' Represents a note attached to another record, identified by a reference ID and an object type. A
' note is either created empty for a reference type or loaded from a data row, edited through its
' properties, and then written back with Save. Save inserts when the note ID is zero or negative
' and updates otherwise. The current user from gUsr is stamped on every save, whether as creator
' or as modifier.
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports CaliberData
Imports AlmeVo
Imports SharedObjects

Public Class OtherNote

    Private mID As Integer = 0
    Private mRefID As Integer = 0
    Private mRefType As Enums.ObjectTypes
    ''' <summary>
    ''' Defaults to the moment the note object was constructed, so a new note is dated now unless
    ''' NoteDate is set.
    ''' </summary>
    Private mDate As Date = Now
    Private mTypeID As Integer = -1
    Private mTypeName As String = ""
    Private mSubject As String = ""
    Private mNote As String = ""
    Private mTrack As Boolean = True
    Private mPrint As Boolean = True
    Private mAuthorID As Integer = 0

    Public Property TypeID As Integer
        Get
            Return mTypeID
        End Get
        Set(value As Integer)
            mTypeID = value
        End Set
    End Property

    Public Property ID As Integer

        Get
            Return mID
        End Get
        Set(value As Integer)
            mID = value
        End Set
    End Property

    Public Property RefID As Integer
        Get
            Return mRefID
        End Get
        Set(value As Integer)
            mRefID = value
        End Set
    End Property

    Public Property NoteDate As Date
        Get
            Return mDate
        End Get
        Set(value As Date)
            ' A Date compared with Nothing is its default value, so only real dates take this
            ' path. The round trip through short date and short time strings drops the seconds, so
            ' 14:05:37 is stored as 14:05.
            If value <> Nothing Then
                mDate = value.ToShortDateString & " " & value.ToShortTimeString
            Else
                mDate = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Private, so the reference type can be set only through the constructors.
    ''' </summary>
    Private Property RefType As Enums.ObjectTypes
        Get
            Return mRefType
        End Get
        Set(value As Enums.ObjectTypes)
            mRefType = value
        End Set
    End Property

    Public Property TypeName As String
        Get
            Return mTypeName
        End Get
        Set(value As String)
            mTypeName = value
        End Set
    End Property
    Public Property Subject As String
        Get
            Return mSubject
        End Get
        Set(value As String)
            mSubject = value
        End Set
    End Property
    Public Property Note As String
        Get
            Return mNote
        End Get
        Set(value As String)
            mNote = value
        End Set
    End Property

    Public Property Track As Boolean
        Get
            Return mTrack
        End Get
        Set(value As Boolean)
            mTrack = value
        End Set
    End Property

    Public Property Print As Boolean
        Get
            Return mPrint
        End Get
        Set(value As Boolean)
            mPrint = value
        End Set
    End Property

    Public Property AuthorID As Integer
        Get
            Return mAuthorID
        End Get
        Set(value As Integer)
            mAuthorID = value
        End Set
    End Property


    ''' <summary>
    ''' Returns the subject, so lists and combo boxes that show this object display its subject
    ''' line.
    ''' </summary>
    Public Overrides Function ToString() As String

        Return mSubject

    End Function

    ''' <summary>
    ''' The ID stays 0 here, so the first Save on a note built this way performs an insert.
    ''' </summary>
    Public Sub New(iRefType As Enums.ObjectTypes)
        mRefType = iRefType
    End Sub

    ''' <summary>
    ''' The row must contain all of these columns, including NoteTypeName. The stored RefType
    ''' integer is converted to the enum.
    ''' </summary>
    Public Sub New(dr As DataRow)
        mID = xNullFunctions.iNull(dr("NoteID"))
        mRefID = xNullFunctions.iNull(dr("RefID"))
        mRefType = xNullFunctions.iNull(dr("RefType"))
        mDate = xNullFunctions.dNull(dr("NoteDate"))
        mTypeID = xNullFunctions.iNull(dr("Type"))
        mTypeName = xNullFunctions.sNull(dr("NoteTypeName"))
        mSubject = xNullFunctions.sNull(dr("Subject"))
        mNote = xNullFunctions.sNull(dr("Note"))
        mTrack = xNullFunctions.bNull(dr("Track"))
        mPrint = xNullFunctions.bNull(dr("Print"))
        ' The author is read from CreatedBy, which is set only by the insert in Save.
        mAuthorID = CInt(xNullFunctions.iNull(dr("CreatedBy")))
    End Sub

    Public Sub Save(ByRef DT As Data, ByRef eMsg As String)

        Dim sSQL As String = ""

        ' Zero or negative IDs mark a note that has not been stored yet.
        If mID <= 0 Then
            ' CreatedBy is taken from the logged-in user rather than from AuthorID, so setting
            ' AuthorID has no effect on what is saved.
            sSQL = "INSERT INTO Notes (RefID, RefType, Type, Subject, Note, Track, [Print], CreatedBy, NoteDate) VALUES (" &
               xNullFunctions.iNull(mRefID, 1) & ", " &
               xNullFunctions.iNull(mRefType, 1) & ", " &
               xNullFunctions.iNull(mTypeID, 1) & ", " &
                xNullFunctions.sNull(mSubject, 1) & ", " &
                xNullFunctions.sNull(mNote, 1) & ", " &
                xNullFunctions.bNull(mTrack, 1) & ", " &
                xNullFunctions.bNull(mPrint, 1) & ", " &
                xNullFunctions.iNull(gUsr.RefID, 1) & ", " &
                xNullFunctions.dNull(mDate, 1) & ")"

            ' Any error text is returned through eMsg.
            DT.InsertUnique(sSQL, eMsg, mID)
        Else
            ' Rewrites every editable column and stamps ModifiedBy and LastModified. CreatedBy is
            ' left untouched, so the original author is kept.
            sSQL = "UPDATE Notes SET RefID = " & xNullFunctions.iNull(mRefID, 1) & ", " &
                   "RefType = " & xNullFunctions.iNull(mRefType, 1) & ", " &
                   "Type = " & xNullFunctions.iNull(mTypeID, 1) & ", " &
                    "Subject = " & xNullFunctions.sNull(mSubject, 1) & ", " &
                    "Note = " & xNullFunctions.sNull(mNote, 1) & ", " &
                    "NoteDate = " & xNullFunctions.dNull(mDate, 1) & ", " &
                    "Track = " & xNullFunctions.bNull(mTrack, 1) & ", " &
                    "[Print] = " & xNullFunctions.bNull(mPrint, 1) & "," &
                    "ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1) & ", " &
                    "LastModified = " & xNullFunctions.dNull(Now, 1) & " " &
                    "WHERE NoteID = " & xNullFunctions.iNull(mID, 1)

            DT.Update(sSQL, eMsg)
        End If

    End Sub


End Class
