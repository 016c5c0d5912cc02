' Carries one pass, badge or key record between a DataRow and the database. The DataRow
' constructor fills every field from columns of the same names. Save first turns a typed-in type
' name into a type ID if none is set, then sends the fields to the SavePassBadgeKey procedure and
' keeps the ID it returns for a new record. Delete removes the record by its ID through
' DeleteObject, passing the current user's RefID in both paths.
Imports SharedObjects.Globals
Imports System.Drawing.Imaging
Imports AlmeVo.Enums
Imports AlmeVo.BuildParam
Imports System.Data.OleDb
Imports AlmeVo.xNullFunctions
Public Class PassBadgeKey

#Region "Properites"
    Private mPBKID As Integer
    Public Property PBKID() As Integer
        Get
            Return mPBKID
        End Get
        Set(ByVal Value As Integer)
            mPBKID = Value
        End Set
    End Property

    Private mUnitAccountID As Integer
    Public Property UnitAccountID() As Integer
        Get
            Return mUnitAccountID
        End Get
        Set(ByVal Value As Integer)
            mUnitAccountID = Value
        End Set
    End Property

    Private mType As Integer
    Public Property Type() As Integer
        Get
            Return mType
        End Get
        Set(ByVal Value As Integer)
            mType = Value
        End Set
    End Property

    Private mTypeName As String
    Public Property TypeName() As String
        Get
            Return mTypeName
        End Get
        Set(ByVal Value As String)
            mTypeName = Value
        End Set
    End Property

    Private mIssuedDate As Date
    Public Property IssuedDate() As Date
        Get
            Return mIssuedDate
        End Get
        Set(ByVal Value As Date)
            mIssuedDate = Value
        End Set
    End Property

    Private mExpires As Date
    Public Property Expires() As Date
        Get
            Return mExpires
        End Get
        Set(ByVal Value As Date)
            mExpires = Value
        End Set
    End Property

    Private mIssuedTo As String
    Public Property IssuedTo() As String
        Get
            Return mIssuedTo
        End Get
        Set(ByVal Value As String)
            mIssuedTo = Value
        End Set
    End Property

    Private mSerialNumber As String
    Public Property SerialNumber() As String
        Get
            Return mSerialNumber
        End Get
        Set(ByVal Value As String)
            mSerialNumber = Value
        End Set
    End Property

    Private mNote As String
    Public Property Note() As String
        Get
            Return mNote
        End Get
        Set(ByVal Value As String)
            mNote = Value
        End Set
    End Property

#End Region


    Public Sub New()
    End Sub

    ''' <summary>
    ''' Every named column must exist in the row, or the DataRow indexer throws before the object is
    ''' built.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mPBKID = iNull(dr("PBKID"), 0, True)
        mUnitAccountID = iNull(dr("UnitAccountID"), 0, True)
        mType = iNull(dr("Type"), 0, True)
        mTypeName = sNull(dr("TypeName"), 0, True)
        mIssuedDate = dNull(dr("IssuedDate"), 0, True)
        mExpires = dNull(dr("Expires"), 0, True)
        mIssuedTo = sNull(dr("IssuedTo"), 0, True)
        mSerialNumber = sNull(dr("SerialNumber"), 0, True)
        mNote = sNull(dr("Note"), 0, True)

    End Sub

#Region "Helper Methods"
    Private Function LoadDBParameters() As OleDbParameter()
        Dim al As ArrayList = New ArrayList()

        al.Add(BuildParam(OleDbType.Integer, mPBKID, "@PBKID", ParameterDirection.Input, 0))
        al.Add(BuildParam(OleDbType.Integer, mUnitAccountID, "@UnitAccountID", ParameterDirection.Input, 0))
        al.Add(BuildParam(OleDbType.Integer, mType, "@Type", ParameterDirection.Input, 0))
        al.Add(BuildParam(OleDbType.Date, mIssuedDate, "@IssuedDate", ParameterDirection.Input, 0))
        al.Add(BuildParam(OleDbType.Date, mExpires, "@Expires", ParameterDirection.Input, 0))
        al.Add(BuildParam(OleDbType.VarChar, mIssuedTo, "@IssuedTo", ParameterDirection.Input, 255))
        al.Add(BuildParam(OleDbType.VarChar, mSerialNumber, "@SerialNumber", ParameterDirection.Input, 200))
        al.Add(BuildParam(OleDbType.LongVarChar, mNote, "@Note", ParameterDirection.Input, 0))
        ' The acting user comes from the global gUsr, not from a property of this record.
        al.Add(BuildParam(OleDbType.Integer, gUsr.RefID, "@EmployeeID", ParameterDirection.Input, 0))
        al.Add(BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
        Return CType(al.ToArray(GetType(OleDbParameter)), OleDbParameter())
    End Function

    ''' <summary>
    ''' Returns False and shows a message box on any database failure. eMsg also receives the error
    ''' text for the caller.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim sSQL As String = ""
        Dim op As OleDbParameter()

        ' A type ID of 0 with a name means a new type was entered. Its ID is looked up or created
        ' first, so the record is saved with a real type.
        If mType = 0 And mTypeName <> "" Then
            sSQL = "EXEC SavePassBadgeKeyType " & sNull(mTypeName, 1, True)
            ' If this fails, the record itself is never saved, so no record is written with type 0
            ' and a name.
            If Not DT.SelectScalarInteger(sSQL, mType, eMsg) Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
                Return False
            End If
        End If

        op = LoadDBParameters()

        If Not DT.ExecuteSP("SavePassBadgeKey", op, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            ' Only a new record takes the output value. For example, with mPBKID = 0 and @NewID
            ' returned as 57, mPBKID becomes 57, so a later Save passes 57 as @PBKID. Existing IDs
            ' are left untouched.
            If mPBKID = 0 Then mPBKID = op(op.Length - 1).Value
        End If

        Return True
    End Function

    ''' <summary>
    ''' Unlike Save, this shows no message box, so the caller must report eMsg when it returns
    ''' False.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim sSQL As String = ""

        ' The ID and user are concatenated into the SQL text rather than passed as parameters.
        sSQL = "EXEC DeleteObject 54, " & iNull(mPBKID, 1, True) & ", " & iNull(gUsr.RefID, 1, True)
        If Not DT.ExecuteSQL(sSQL, eMsg, Nothing) Then Return False

        Return True
    End Function


#End Region

End Class
