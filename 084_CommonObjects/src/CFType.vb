' Holds one custom field type definition, either built empty for a client or loaded from a query
' row, and writes it back through stored procedures. The DataRow constructor copies the columns
' into private fields and derives the global flag from a zero client id. Save sends every field
' through LoadDBParameters, reads the saved type id from the trailing output parameter, then looks
' up the matching CFLinks id. ClearClientLink runs separately against a caller-given client id.
' The display-string properties turn the stored enum values into labels.
Imports System.Data.OleDb
Imports CaliberData
Imports AlmeVo.Enums
Imports AlmeVo.Enums.ObjectTypes
Imports AlmeVo.xNullFunctions
Imports AlmeVo
Imports SharedObjects.Globals
Imports System


Public Class CFType
    Private mCFTypeID As Integer = 0
    Private mCFLinkID As Integer = 0
    Private mCFSearchTypeID As Integer = 0
    Private mCFDisplayName1 As String = ""
    Private mCFTemplateCode As String = ""
    Private mCFDataType As CustomFieldTypes = CustomFieldTypes.Text
    Private mCFTargetType As ObjectTypes = ObjectTypes.Client
    Private mCFSearchTypeName As String = ""
    Private mGlobal As Boolean = False
    Private mClientID As Integer = 0
    Private mIsDeleted As Boolean = False
    ''' <summary>
    ''' Has no initializer, so it stays False unless the row carries an FSI column or the property
    ''' is set.
    ''' </summary>
    Private mShowAsFactSheetItem As Boolean

    ''' <summary>
    ''' Leaves every other field at its default, so CFTypeID is 0 and IsGlobal is False even when
    ''' iClientID is 0.
    ''' </summary>
    Sub New(iClientID As Integer)
        mClientID = iClientID
    End Sub

    Sub New(dr As DataRow)
        mCFTypeID = iNull(dr("CFTypeID"))
        mCFLinkID = iNull(dr("CFLinkID"))
        mCFSearchTypeID = iNull(dr("CFSearchTypeID"))
        mCFDisplayName1 = sNull(dr("CFDisplayName"))
        ' CFTemplateCode and FSI are optional columns and keep their defaults when absent; the
        ' other columns are read unconditionally, and the DataRow indexer throws ArgumentException
        ' for a missing column name.
        If dr.Table.Columns.Contains("CFTemplateCode") Then
            mCFTemplateCode = sNull(dr("CFTemplateCode"))
        End If
        ' The integer goes straight into the enum field, so a value outside CustomFieldTypes is
        ' kept and CFDataTypeString then reports it as Undefined.
        mCFDataType = iNull(dr("CFDataType"))
        mCFTargetType = iNull(dr("TargetRefType"))
        mCFSearchTypeName = sNull(dr("SearchTypeName"))
        mClientID = iNull(dr("ClientID"))
        ' A row with ClientID 0 gives IsGlobal True; any other client id gives False.
        mGlobal = IIf(mClientID = 0, True, False)
        If dr.Table.Columns.Contains("FSI") Then
            mShowAsFactSheetItem = bNull(dr("FSI"))
        End If
        mIsDeleted = False
    End Sub

    ''' <summary>
    ''' Uses the iClientID argument rather than this object's ClientID, together with this type's id
    ''' and the current user's id; returns False with erMsg set when the procedure fails or throws.
    ''' </summary>
    Public Function ClearClientLink(ByVal iClientID As Integer, ByRef erMsg As String) As Boolean
        Try
            Dim conn As New ArrayList
            conn.Add(BuildParam(OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input))
            conn.Add(BuildParam(OleDbType.Integer, mCFTypeID, "@CFTypeID", ParameterDirection.Input))
            conn.Add(BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input))
            If Not DT.ExecuteSP("[ClearClientCFLink]", CType(conn.ToArray(GetType(OleDbParameter)), OleDbParameter()), erMsg) Then Return False
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function
    
    Public Property CFTypeID() As Integer
        Get
            Return mCFTypeID
        End Get
        Set(ByVal value As Integer)
            mCFTypeID = value
        End Set
    End Property
    Public Property CFLinkID() As Integer
        Get
            Return mCFLinkID
        End Get
        Set(ByVal value As Integer)
            mCFLinkID = value
        End Set
    End Property
    Public Property CFSearchTypeID() As Integer
        Get
            Return mCFSearchTypeID
        End Get
        Set(ByVal value As Integer)
            mCFSearchTypeID = value
        End Set
    End Property
    Public Property CFSearchTypeName() As String
        Get
            Return mCFSearchTypeName
        End Get
        Set(ByVal value As String)
            mCFSearchTypeName = value
        End Set
    End Property
    Public Property CFDisplayName1() As String
        Get
            Return mCFDisplayName1
        End Get
        Set(ByVal value As String)
            mCFDisplayName1 = value
        End Set
    End Property
    Public Property CFTemplateCode() As String
        Get
            Return mCFTemplateCode
        End Get
        Set(ByVal value As String)
            mCFTemplateCode = value
        End Set
    End Property
    ''' <summary>
    ''' Changing this does not touch mClientID; it only matters at save time, when LoadDBParameters
    ''' sends 0 as the client id for a global type.
    ''' </summary>
    Public Property IsGlobal() As Boolean
        Get
            IsGlobal = mGlobal
        End Get
        Set(ByVal value As Boolean)
            mGlobal = value
        End Set
    End Property

    Public Property ShowAsFactSheetItem() As Boolean
        Get
            Return mShowAsFactSheetItem
        End Get
        Set(ByVal value As Boolean)
            mShowAsFactSheetItem = value
        End Set
    End Property

    Public Property DataType() As CustomFieldTypes
        Get
            Return mCFDataType
        End Get
        Set(ByVal value As CustomFieldTypes)
            mCFDataType = value
        End Set
    End Property
    Public ReadOnly Property CFDataTypeString() As String
        Get
            Select Case mCFDataType
                Case CustomFieldTypes.Boolean
                    Return "True/False"
                Case CustomFieldTypes.Date
                    Return "Date"
                Case CustomFieldTypes.Integer
                    Return "Number"
                Case CustomFieldTypes.Text
                    Return "Text"
                Case CustomFieldTypes.Time
                    Return "Time"
                Case Else
                    Return "Undefined"
            End Select
        End Get
    End Property

    Public ReadOnly Property TargetypeString() As String
        Get
            Select Case mCFTargetType
                Case ObjectTypes.Client
                    Return "Clients"
                Case ObjectTypes.Group
                    Return "Groups"
                Case ObjectTypes.Unit
                    Return "Units"
                Case ObjectTypes.Contact
                    Return "Contacts"
                Case ObjectTypes.UnitAccount
                    Return "Unit Accounts"
                Case Else
                    Return "Undefined"
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Exposes the target type as a plain Integer, so the setter accepts any number; numbers
    ''' TargetypeString does not list read back as Undefined.
    ''' </summary>
    Public Property TargetType() As Integer
        Get
            Return mCFTargetType
        End Get
        Set(ByVal value As Integer)
            mCFTargetType = value
        End Set
    End Property

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property

    Public Property IsDeleted() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal value As Boolean)
            mIsDeleted = value
        End Set
    End Property

    Private Function LoadDBParameters() As OleDb.OleDbParameter()
        Dim conn As New ArrayList
        conn.Add(BuildParam(OleDbType.Integer, mCFTypeID, "@ID"))
        conn.Add(BuildParam(OleDbType.LongVarChar, mCFDisplayName1, "@CFDisplayName"))
        conn.Add(BuildParam(OleDbType.VarChar, mCFTemplateCode, "@CFTemplateCode", , 50))
        conn.Add(BuildParam(OleDbType.Integer, mCFDataType, "@CFDataType"))
        conn.Add(BuildParam(OleDbType.Integer, mCFSearchTypeID, "@CFSearchCategoryID"))
        conn.Add(BuildParam(OleDbType.Integer, mCFLinkID, "@CFLinkID"))
        ' Example: with mGlobal True and mClientID 12 the procedure receives 0; with mGlobal False
        ' it receives 12.
        conn.Add(BuildParam(OleDbType.Integer, IIf(mGlobal, 0, mClientID), "@ClientID"))
        conn.Add(BuildParam(OleDbType.Integer, iNull(mCFTargetType), "@CFTargetRefTypeID"))
        conn.Add(BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted"))
        conn.Add(BuildParam(OleDbType.Boolean, mShowAsFactSheetItem, "@FSI"))
        conn.Add(BuildParam(OleDbType.Integer, DT.GetUsr.RefID, "@UserID"))
        conn.Add(BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

        Return conn.ToArray(GetType(OleDbParameter))
    End Function

    Public Function Save(ByRef erMsg As String) As Boolean
        Dim bRet As Boolean
        Try
            Dim db() = LoadDBParameters()

            If Not DT.ExecuteSP("[SaveClientCustomField]", db, erMsg) Then
                Return False
            End If

            ' The type id is replaced with the procedure's output on every save, for new and
            ' existing types alike.
            mCFTypeID = iNull(db(db.Length - 1).Value)
            Dim linkID As Integer = 0

            ' When this lookup fails, mCFLinkID keeps its previous value and Save still returns
            ' True, with erMsg possibly holding the lookup's message.
            If DT.SelectScalarInteger("SELECT ID FROM CFLinks WHERE CFTypeID = " & iNull(mCFTypeID, 1), linkID, erMsg) Then
                mCFLinkID = linkID
            End If

        Catch ex As Exception
            ' The message is prefixed so callers can tell it came from this save.
            erMsg = "Save ClientCustomField Function: " & ex.Message
            Return False
        End Try
        bRet = True

        Return bRet
    End Function

End Class
