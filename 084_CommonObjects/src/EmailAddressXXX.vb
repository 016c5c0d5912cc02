' Represents one stored email entry attached to another object by RefType and RefID, loading it
' from a DataRow and writing it back through the SaveEmail and DeleteObject procedures. The
' DataRow constructors call LoadEmail, which fills every field and marks the state NoChange, while
' the parameterless constructor marks a new entry Modified. Save cleans the address text, sends
' the fields as positional OleDb parameters built by LoadDBParameters, and takes a new key from
' the final output parameter. Save and Delete both run through DT, which the third constructor
' replaces with a connection built from its arguments before loading.
Option Explicit On
Imports AlmeVo
Imports SharedObjects
Imports CaliberData
Imports System.Data.OleDb

Public Class EmailAddressXXX
    Private mEmailID As Integer
    Private mUserRefID As Integer = 0
    Private mRefType As Enums.ObjectTypes
    Private mRefID As Integer
    Private mNameOption As Enums.NameOptions
    Private mNameOptionName As String
    Private mEmail As String
    Private mEmailType As EmailTypes
    ''' <summary>
    ''' IsPrimary and UseInMailMatrix default to True for a new entry; LoadEmail overwrites both
    ''' from the row.
    ''' </summary>
    Private mIsPrimary As Boolean = True
    Private mIsSecondary As Boolean
    Private mUseInMailMatrix As Boolean = True
    Private mState As Enums.ObjectStates = Enums.ObjectStates.NoChange

    Public Property EmailID As Integer
        Get
            Return mEmailID
        End Get
        Set(value As Integer)
            mEmailID = value
        End Set
    End Property

    Public Property RefType As Enums.ObjectTypes
        Get
            Return mRefType
        End Get
        Set(value As Enums.ObjectTypes)
            mRefType = value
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

    Public Property NameOption As Enums.NameOptions
        Get
            Return mNameOption
        End Get
        Set(value As Enums.NameOptions)
            mNameOption = value
        End Set
    End Property

    Public Property NameOptionName As String
        Get
            Return mNameOptionName
        End Get
        Set(value As String)
            mNameOptionName = value
        End Set
    End Property

    Public Property Email As String
        Get
            Return mEmail
        End Get
        Set(value As String)
            mEmail = value
        End Set
    End Property

    Public Property EmailType As EmailTypes
        Get
            Return mEmailType
        End Get
        Set(value As EmailTypes)
            mEmailType = value
        End Set
    End Property

    ''' <summary>
    ''' Any EmailType value other than Personal or Work yields an empty string.
    ''' </summary>
    Public ReadOnly Property EmailTypeName As String
        Get
            Select Case mEmailType
                Case EmailTypes.Personal
                    Return "Personal"
                Case EmailTypes.Work
                    Return "Work"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public Property IsPrimary As Boolean
        Get
            Return mIsPrimary
        End Get
        Set(value As Boolean)
            mIsPrimary = value
        End Set
    End Property

    Public Property IsSecondary As Boolean
        Get
            Return mIsSecondary
        End Get
        Set(value As Boolean)
            mIsSecondary = value
        End Set
    End Property

    Public Property UseInMailMatrix As Boolean
        Get
            Return mUseInMailMatrix
        End Get
        Set(value As Boolean)
            mUseInMailMatrix = value
        End Set
    End Property

    Public Property State As Enums.ObjectStates
        Get
            Return mState
        End Get
        Set(value As Enums.ObjectStates)
            mState = value
        End Set
    End Property

    Public Enum EmailTypes
        Personal
        Work
    End Enum

#Region "Constructors and Destructors"

    Public Sub New()
        If Not gUsr Is Nothing Then mUserRefID = gUsr.RefID
        ' New entries start Modified, while entries loaded from a row are set to NoChange by
        ' LoadEmail.
        mState = Enums.ObjectStates.Modified
    End Sub

    Public Sub New(ByVal dr As DataRow)
        LoadEmail(dr)
        If Not gUsr Is Nothing Then mUserRefID = gUsr.RefID
    End Sub

    ''' <summary>
    ''' DT is replaced with a new connection from these arguments before the row is loaded, so this
    ''' object's later Save and Delete calls use it.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByVal sconnstr As String, ByVal wsurl As String, ByVal cntyp As Enums.ConnectionTypes, ByVal UserRefID As Integer)
        'This constructor is used when no Global connectiosn are setup yet
        DT = New Data(sconnstr, wsurl, cntyp)
        mUserRefID = UserRefID
        LoadEmail(dr)
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' Every column except NameOptionName must exist in the row, since the DataRow indexer throws
    ''' on an unknown column name; when NameOptionName is absent the field keeps its earlier value.
    ''' </summary>
    Public Sub LoadEmail(ByVal dr As DataRow)
        mEmailID = CInt(xNullFunctions.iNull(dr("EmailID"), , True))
        mRefType = CType(xNullFunctions.iNull(dr("RefType"), , True), Enums.ObjectTypes)
        mRefID = CInt(xNullFunctions.iNull(dr("RefID"), , True))
        mNameOption = CType(xNullFunctions.iNull(dr("NameOption"), , True), Enums.NameOptions)
        If dr.Table.Columns.Contains("NameOptionName") Then mNameOptionName = xNullFunctions.sNull(dr("NameOptionName"), , True)
        mEmail = xNullFunctions.sNull(dr("Email"), , True)
        mEmailType = CType(xNullFunctions.iNull(dr("EmailType"), , True), EmailTypes)
        mIsPrimary = CType(xNullFunctions.bNull(dr("IsPrimary"), , True), Boolean)
        mIsSecondary = CType(xNullFunctions.bNull(dr("IsSecondary"), , True), Boolean)
        mUseInMailMatrix = CType(xNullFunctions.bNull(dr("UseInMailMatrix"), , True), Boolean)
        mState = Enums.ObjectStates.NoChange
    End Sub
#End Region

#Region "Clone"
    Public Function Clone(ByVal typ As Enums.ObjectTypes, ByVal id As Integer) As EmailAddressXXX

    End Function

#End Region

#Region "SPs"

    Private Function LoadDBParameters() As OleDbParameter()
        Dim paramlist As New ArrayList
        paramlist.Add(BuildParam.BuildParam(OleDbType.Integer, mEmailID, "@EmailID", ParameterDirection.Input))
        paramlist.Add(BuildParam.BuildParam(OleDbType.Integer, mRefType, "@RefType", ParameterDirection.Input))
        paramlist.Add(BuildParam.BuildParam(OleDbType.Integer, mRefID, "@RefID", ParameterDirection.Input))
        paramlist.Add(BuildParam.BuildParam(OleDbType.Integer, mNameOption, "@NameOption", ParameterDirection.Input))
        paramlist.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(mEmail, , True), "@Email", ParameterDirection.Input, 50))
        paramlist.Add(BuildParam.BuildParam(OleDbType.Integer, mEmailType, "@EmailType", ParameterDirection.Input))
        paramlist.Add(BuildParam.BuildParam(OleDbType.Boolean, mIsPrimary, "@IsPrimary", ParameterDirection.Input))
        paramlist.Add(BuildParam.BuildParam(OleDbType.Boolean, mIsSecondary, "@IsSecondary", ParameterDirection.Input))
        paramlist.Add(BuildParam.BuildParam(OleDbType.Boolean, mUseInMailMatrix, "@UseInMailMatrix", ParameterDirection.Input))
        paramlist.Add(BuildParam.BuildParam(OleDbType.Integer, mUserRefID, "@EmployeeID", ParameterDirection.Input))
        paramlist.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

        Return DirectCast(paramlist.ToArray(GetType(OleDbParameter)), OleDbParameter())
    End Function

    ''' <summary>
    ''' mEmail must be set before calling, since string methods are called on it directly. On
    ''' failure the procedure's message is shown in a message box and is also left in eMsg for the
    ''' caller.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        ' CrLf is replaced before lone Cr and Lf so a Windows line break becomes one separator
        ' rather than two; for example a@x CrLf b@y becomes a@x;b@y.
        mEmail = mEmail.Replace(vbCrLf, ";")
        mEmail = mEmail.Replace(vbCr, ";")
        mEmail = mEmail.Replace(vbLf, ";")
        While mEmail.StartsWith(";")
            mEmail = mEmail.TrimStart(";"c)
        End While
        While mEmail.EndsWith(";")
            mEmail = mEmail.TrimEnd(";"c)
        End While
        ' Replace works on non-overlapping pairs, so ";;;" becomes ";;" on one pass and the loop
        ' repeats until it is ";"; with the trims above, ";a;;;b;" ends as "a;b".
        While mEmail.Contains(";;")
            mEmail = mEmail.Replace(";;", ";")
        End While
        Dim prms() As OleDbParameter = LoadDBParameters()
        If Not DT.ExecuteSP("SaveEmail", prms, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            ' Only a new entry, with an ID of zero or less, takes its key from the @NewID output;
            ' an existing ID is kept.
            If mEmailID <= 0 Then
                mEmailID = CInt(xNullFunctions.iNull(prms(prms.Length - 1).Value, , True))
            End If
            Return True
        End If
    End Function

    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim cmdtext = ""
        ' Arguments are the Email object type, this entry's ID and the user reference, joined into
        ' one EXEC statement as integers.
        cmdtext = "EXEC DeleteObject " & xNullFunctions.iNull(Enums.ObjectTypes.Email, , True) & ", " & xNullFunctions.iNull(mEmailID, , True) & ", " & xNullFunctions.iNull(mUserRefID, , True)
        Return DT.ExecuteSQL(cmdtext, eMsg)
    End Function
#End Region

End Class
