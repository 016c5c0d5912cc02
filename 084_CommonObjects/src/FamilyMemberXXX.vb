' Holds one family member record tied to a contact: it is built from a data row, saved through a
' stored procedure, and its photo is stored separately as a binary column. Save runs
' SaveFamilyMember with the parameters from LoadDBParams. When the record had no ID, Save takes
' the new key from the trailing output parameter, then uploads the photo under that ID; LoadPhoto
' reads the same column back. Delete issues a DeleteObject command by object type and ID. State
' starts as New, and a row-built instance is NoChange.
Imports System.Data.OleDb
Imports System.Drawing
Imports System.IO
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects

Public Class FamilyMemberXXX


#Region "Properties"
    Private mFamilyMemberID As Integer
    Public Property FamilyMemberID() As Integer
        Get
            Return mFamilyMemberID
        End Get
        Set(ByVal value As Integer)
            mFamilyMemberID = value
        End Set
    End Property

    Private mContactID As Integer
    Public Property ContactID() As Integer
        Get
            Return mContactID
        End Get
        Set(ByVal value As Integer)
            mContactID = value
        End Set
    End Property

    Private mName As String = ""
    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property

    Private mDOB As Date
    Public Property DOB() As Date
        Get
            Return mDOB
        End Get
        Set(ByVal value As Date)
            mDOB = value
        End Set
    End Property

    Private mDOBSet As Boolean = False
    Public Property DOBSet() As Boolean
        Get
            Return mDOBSet
        End Get
        Set(ByVal value As Boolean)
            mDOBSet = value
        End Set
    End Property

    Private mNotes As String = ""
    Public Property Notes() As String
        Get
            Return mNotes
        End Get
        Set(ByVal value As String)
            mNotes = value
        End Set
    End Property

    Private mPhoto As Drawing.Bitmap
    Public Property Photo() As Drawing.Bitmap
        Get
            Return mPhoto
        End Get
        Set(ByVal value As Drawing.Bitmap)
            mPhoto = value
        End Set
    End Property

    Private mState As AlmeVo.Enums.ObjectStates = ObjectStates.New
    Public Property State() As AlmeVo.Enums.ObjectStates
        Get
            Return mState
        End Get
        Set(ByVal value As AlmeVo.Enums.ObjectStates)
            mState = value
        End Set
    End Property

#End Region
    Public Overrides Function ToString() As String
        Return mName
    End Function

#Region "Constructors and destructors"
    Public Sub New()
        mState = ObjectStates.New
    End Sub


    ''' <summary>
    ''' Every listed column except DOBSet must exist in the row's table, because indexing a DataRow
    ''' by a missing column name throws; DOBSet is read only when present. Values pass through the
    ''' xNullFunctions helpers, with 0 as the fallback for both IDs. The photo is not read here;
    ''' LoadPhoto fetches it on demand.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mFamilyMemberID = AlmeVo.xNullFunctions.iNull(dr("FamilyMemberID"), 0)
        mContactID = AlmeVo.xNullFunctions.iNull(dr("ContactID"), 0)
        mName = AlmeVo.xNullFunctions.sNull(dr("Name"))
        mDOB = AlmeVo.xNullFunctions.dNull(dr("DOB"))
        If dr.Table.Columns.Contains("DOBSet") Then mDOBSet = AlmeVo.xNullFunctions.bNull(dr("DOBSet"), 0)
        mNotes = AlmeVo.xNullFunctions.sNull(dr("Notes"))
        mState = ObjectStates.NoChange
    End Sub
#End Region

    Private Function LoadDBParams() As OleDbParameter()
        Return New ArrayList From {
            BuildParam.BuildParam(OleDbType.Integer, mFamilyMemberID, "@FamilyMemberID"),
            BuildParam.BuildParam(OleDbType.Integer, mContactID, "@ContactID"),
            BuildParam.BuildParam(OleDbType.VarChar, mName, "@Name", ParameterDirection.Input, 100),
            BuildParam.BuildParam(OleDbType.Date, xNullFunctions.dNull(mDOB), "@DOB"),
            BuildParam.BuildParam(OleDbType.Boolean, mDOBSet, "@DOBSet"),
            BuildParam.BuildParam(OleDbType.LongVarChar, mNotes, "@Notes"),
            BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID"),
            BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
        }.ToArray(GetType(OleDbParameter))
    End Function

    ''' <summary>
    ''' Downloads the Photo column for this FamilyMemberID and, on success, decodes it into mPhoto.
    ''' Arrays of one byte or fewer count as no photo, which matches the single-byte array Save
    ''' uploads when mPhoto is Nothing, and in that case mPhoto is left as it was. A failed download
    ''' also leaves mPhoto untouched, with the message in eMsg.
    ''' </summary>
    Public Sub LoadPhoto(ByRef eMsg As String)
        Dim b() As Byte
        If Globals.DT.DownloadObject(b, "FamilyMembers", "FamilyMemberID", "Photo", mFamilyMemberID, eMsg) Then
            Dim ms As New MemoryStream()
            ms.Write(b, 0, b.Length)
            ms.Position = 0
            If b.Length > 1 Then
                ' Copies the decoded image into a new Bitmap so mPhoto stays usable after the
                ' stream-backed image and the stream are disposed.
                Using img As Image = Bitmap.FromStream(ms)
                    mPhoto = New Bitmap(img)
                End Using
            End If
            ms.Close()
            ms.Dispose()
            ms = Nothing
        End If
    End Sub

    Public Function Save(ByRef eMsg As String) As Boolean
        Dim param As OleDbParameter() = LoadDBParams()

        ' Do Save
        If Not Globals.DT.ExecuteSP("SaveFamilyMember", param, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If
        ' A record with an ID of 0 or less is new, so its key comes from the @NewID output
        ' parameter. For example, a member saved with ID 0 that the procedure assigns 57 then
        ' uploads its photo under 57; existing records keep their ID.
        If mFamilyMemberID <= 0 Then mFamilyMemberID = xNullFunctions.iNull(param(param.Length - 1).Value)

        Dim imgByteArray As Byte() = Nothing
        Dim ms As New MemoryStream()
        If mPhoto IsNot Nothing Then
            Dim bmp As New Bitmap(mPhoto)
            bmp.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
            bmp.Dispose()
            imgByteArray = ms.ToArray()
        Else
            ' With no photo, a one-element array is uploaded, which LoadPhoto then treats as
            ' empty.
            ReDim imgByteArray(0)
        End If
        Dim uploaded As Boolean = Globals.DT.UploadObject(imgByteArray, "FamilyMembers", "FamilyMemberID", "Photo", mFamilyMemberID, eMsg)
        ms.Close()
        ms.Dispose()
        ms = Nothing

        Return uploaded
    End Function

    Public Function Delete(ByRef eMsg As String) As Boolean

        Dim sSQL As String = ""
        ' Composes the command from three integers: the FamilyMember object type value, this
        ' record's ID and gUsr.RefID.
        sSQL = "EXEC DeleteObject " & AlmeVo.xNullFunctions.iNull(AlmeVo.Enums.ObjectTypes.FamilyMember) & ", " & AlmeVo.xNullFunctions.iNull(mFamilyMemberID) & ", " & AlmeVo.xNullFunctions.iNull(gUsr.RefID)
        Globals.DT.ExecuteSQL(sSQL, eMsg)
        Return True
    End Function

End Class
