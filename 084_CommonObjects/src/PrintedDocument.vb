' Holds one printed-document record: its id, the object it refers to, the recipient, the template,
' a PDF flag and the document bytes. A DataRow fills the fields. Save sends them to the
' SavePrintedDocument procedure and, for a new record, takes the id from the output parameter. It
' then writes the bytes into the DocBLOB column under that id. LoadPrintedDoc never reads the
' bytes, so Bin must be set before Save for anything to be uploaded. Delete passes the type and id
' to DeleteObject.
Imports System.Data.OleDb
Imports AlmeVo
Imports SharedObjects

Public Class PrintedDocument
    Private mPDocID As Integer
    Public Property PDocID() As Integer
        Get
            Return mPDocID
        End Get
        Set(ByVal value As Integer)
            mPDocID = value
        End Set
    End Property
    Private mRefType As Enums.ObjectTypes
    Public Property RefType() As Enums.ObjectTypes
        Get
            Return mRefType
        End Get
        Set(ByVal value As Enums.ObjectTypes)
            mRefType = value
        End Set
    End Property
    Private mRefID As Integer
    Public Property RefID() As Integer
        Get
            Return mRefID
        End Get
        Set(ByVal value As Integer)
            mRefID = value
        End Set
    End Property
    Private mRecipientType As Enums.ObjectTypes
    Public Property RecipientType() As Enums.ObjectTypes
        Get
            Return mRecipientType
        End Get
        Set(ByVal value As Enums.ObjectTypes)
            mRecipientType = value
        End Set
    End Property
    Private mRecipientID As Integer
    Public Property RecipientID() As Integer
        Get
            Return mRecipientID
        End Get
        Set(ByVal value As Integer)
            mRecipientID = value
        End Set
    End Property
    Private mTemplateID As Integer
    Public Property TemplateID() As Integer
        Get
            Return mTemplateID
        End Get
        Set(ByVal value As Integer)
            mTemplateID = value
        End Set
    End Property
    Private mBin() As Byte
    Public Property Bin() As Byte()
        Get
            Return mBin
        End Get
        Set(ByVal value As Byte())
            mBin = value
        End Set
    End Property
    ''' <summary>
    ''' Sent to the procedure but not read by LoadPrintedDoc, so a loaded record reports False until
    ''' this is set.
    ''' </summary>
    Private mIsReprint As Boolean = False
    Public Property IsReprint() As Boolean
        Get
            Return mIsReprint
        End Get
        Set(ByVal value As Boolean)
            mIsReprint = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True for new documents; a loaded row overwrites it with the IsPDF column.
    ''' </summary>
    Private mIsPDF As Boolean = True
    Public Property IsPDF() As Boolean
        Get
            Return mIsPDF
        End Get
        Set(ByVal value As Boolean)
            mIsPDF = value
        End Set
    End Property

    Private mUserRefID As Integer = 0
    Public Sub New()
        If Not gUsr Is Nothing Then
            mUserRefID = gUsr.RefID
        End If
    End Sub
    Public Sub New(ByVal dr As DataRow)
        If Not gUsr Is Nothing Then
            mUserRefID = gUsr.RefID
        End If
        LoadPrintedDoc(dr)
    End Sub

    ''' <summary>
    ''' Every listed column must exist in the row. Bin and IsReprint are left unchanged.
    ''' </summary>
    Private Sub LoadPrintedDoc(ByVal dr As DataRow)
        mPDocID = iNull(dr.Item("PDocID"))
        mRefType = iNull(dr.Item("RefType"))
        mRefID = iNull(dr.Item("RefID"))
        mRecipientType = iNull(dr.Item("RecipientType"))
        mRecipientID = iNull(dr.Item("RecipientID"))
        mTemplateID = iNull(dr.Item("TemplateID"))
        mIsPDF = bNull(dr.Item("IsPDF"))
    End Sub

    ''' <summary>
    ''' Takes the user id explicitly instead of from gUsr. It assigns a new CaliberData.Data to DT
    ''' before loading, so later Save, Upload and Delete calls use these connection settings.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByVal sconnstring As String, ByVal wsurl As String, ByVal cntyp As Enums.ConnectionTypes, ByVal userrefid As Integer)
        mUserRefID = userrefid
        DT = New CaliberData.Data(sconnstring, wsurl, cntyp)
        LoadPrintedDoc(dr)
    End Sub
    Private Function LoadDBParams() As OleDbParameter()
        Dim op As New ArrayList
        op.Add(BuildParam.BuildParam(OleDbType.Integer, mPDocID, "@PDocID", ParameterDirection.Input, 0))
        op.Add(BuildParam.BuildParam(OleDbType.Integer, mRefType, "@RefType", ParameterDirection.Input, 0))
        op.Add(BuildParam.BuildParam(OleDbType.Integer, mRefID, "@RefID", ParameterDirection.Input, 0))
        op.Add(BuildParam.BuildParam(OleDbType.Integer, mRecipientType, "@RecipientType", ParameterDirection.Input, 0))
        op.Add(BuildParam.BuildParam(OleDbType.Integer, mRecipientID, "@RecipientID", ParameterDirection.Input, 0))
        op.Add(BuildParam.BuildParam(OleDbType.Integer, mTemplateID, "@TemplateID", ParameterDirection.Input, 0))
        op.Add(BuildParam.BuildParam(OleDbType.Boolean, mIsReprint, "@IsReprint", ParameterDirection.Input, 0))
        op.Add(BuildParam.BuildParam(OleDbType.Boolean, mIsPDF, "@IsPDF", ParameterDirection.Input, 0))
        op.Add(BuildParam.BuildParam(OleDbType.Integer, mUserRefID, "@UserID", ParameterDirection.Input, 0))
        op.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

        Return op.ToArray(GetType(OleDbParameter))
    End Function

    ''' <summary>
    ''' Stores mBin in PrintedDocuments.DocBLOB for the row whose PDocID equals mPDocID, so the id
    ''' must already be assigned. With no bytes it returns False without setting eMsg.
    ''' </summary>
    Public Function Upload(ByRef eMsg As String) As Boolean

        If mBin Is Nothing Then Return False

        If DT.UploadObject(mBin, "PrintedDocuments", "PDocID", "DocBLOB", mPDocID, eMsg) Then
            Return True
        End If
        Return False
    End Function
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim params As OleDbParameter() = LoadDBParams()

        ' On failure the id is not updated and no upload is tried.
        If Not DT.ExecuteSP("SavePrintedDocument", params, eMsg) Then
            Return False
        End If

        ' Zero marks a new record and the @NewID output becomes the id. For example, a first save
        ' with PDocID 0 that returns 57 leaves PDocID 57 for the upload and for later saves.
        If mPDocID = 0 Then
            mPDocID = params(params.Length - 1).Value
        End If
        ' Upload's result is not checked, so Save returns True once the procedure succeeds; eMsg
        ' may still hold an upload message.
        Call Upload(eMsg)
        Return True
    End Function
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim strSQL As String = ""
        ' Passes only the PrintedDocument type code and this id, with no user id, unlike
        ' ProblemAction.Delete.
        strSQL = "EXEC DeleteObject " & iNull(Enums.ObjectTypes.PrintedDocument, 1) & ", " &
            iNull(mPDocID, 1)
        If Not DT.ExecuteSQL(strSQL, eMsg) Then Return False

        Return True
    End Function


End Class
