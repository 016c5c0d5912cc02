' Holds one action recorded against an architectural record (its text, date, type and stage, plus
' links to a template, document, fee and required item) and writes it to the database through the
' SaveArchitecturalAction stored procedure. An instance is either created empty and filled through
' its properties, or built from a DataRow whose column names match the fields. Save asks
' LoadDBParams for an ordered OleDb parameter array, which also carries the current user's RefID,
' runs the procedure, and copies the @NewID output back into ArchitecturalActionID. Callers read
' the result and any error text through Save's return value and its ByRef message.
Imports System.Data.OleDb
Imports Common_Objects.Globals
Imports AlmeVo
Imports SharedObjects.Globals


Public Class ArchitecturalAction
    Private mArchitecturalID As Integer = 0
    Private mArchitecturalActionID As Integer = 0
    Private mAction As String = ""
    Private mActionDate As Date
    Private mActionType As Enums.ArchitecturalActions
    Private mStageID As Integer = 0
    Private mTemplateID As Integer = 0
    Private mTemplateName As String = ""
    Private mDocID As Integer = 0
    Private mDocName As String = ""
    Private mFeeID As Integer = 0
    Private mFeeName As String = ""
    Private mFeeAmount As Decimal = 0.0
    Private mRequiredItemID As Integer = 0
    Private mRequiredItemName As String = ""
    Private mPDocID As Integer = 0
    Private mIsDeleted As Boolean = False
    Private mAuthorName As String = ""
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Only AuthorName is guarded with Columns.Contains, so the row may come from a query without
    ''' that column; every other name must be present, or dr.Item throws ArgumentException and no
    ''' instance is built.
    ''' </summary>
    Public Sub New(dr As DataRow)
        With Me
            .mArchitecturalID = iNull(dr.Item("ArchitecturalID"), 0, True)
            .mArchitecturalActionID = iNull(dr.Item("ArchitecturalActionID"), 0, True)
            .mAction = sNull(dr.Item("Action"), 0, True)
            .mActionDate = dNull(dr.Item("ActionDate"), 0, True)
            ' The integer is assigned straight to the enum field, and .NET enums accept any
            ' underlying value, so a stored number with no matching ArchitecturalActions member is
            ' kept as is.
            .mActionType = iNull(dr.Item("ActionType"), 0, True)
            .mStageID = iNull(dr.Item("StageID"), 0, True)
            .mTemplateID = iNull(dr.Item("TemplateID"), 0, True)
            .mTemplateName = sNull(dr.Item("TemplateName"), 0, True)
            .mDocID = iNull(dr.Item("DocID"), 0, True)
            .mDocName = sNull(dr.Item("DocName"), 0, True)
            .mFeeID = iNull(dr.Item("FeeID"), 0, True)
            .mFeeName = sNull(dr.Item("FeeName"), 0, True)
            .mFeeAmount = decNull(dr.Item("FeeAmount"), 0, True, Nothing)
            .mRequiredItemID = iNull(dr.Item("RequiredItemID"), 0, True)
            .mRequiredItemName = sNull(dr.Item("RequiredItemName"), 0, True)
            If dr.Table.Columns.Contains("AuthorName") Then
                .mAuthorName = sNull(dr.Item("AuthorName"), 0, True)
            End If
        End With
    End Sub
    Public Property ArchitecturalID As Integer
        Get
            Return mArchitecturalID
        End Get
        Set(value As Integer)
            mArchitecturalID = value
        End Set
    End Property

    Public Property ArchitecturalActionID As Integer
        Get
            Return mArchitecturalActionID
        End Get
        Set(value As Integer)
            mArchitecturalActionID = value
        End Set
    End Property

    Public Property StageID As Integer
        Get
            Return mStageID
        End Get
        Set(value As Integer)
            mStageID = value
        End Set
    End Property

    Public Property [Action] As String
        Get
            Return mAction
        End Get
        Set(value As String)
            mAction = value
        End Set
    End Property

    Public Property ActionDate As Date
        Get
            Return mActionDate
        End Get
        Set(value As Date)
            mActionDate = value
        End Set
    End Property
    ''' <summary>
    ''' Formatted with the current culture's short date pattern, so the same date reads differently
    ''' per machine; a never-set date renders as the year-1 minimum.
    ''' </summary>
    Public ReadOnly Property ActionDateString As String
        Get
            Return mActionDate.ToShortDateString
        End Get
    End Property
    Public Property ActionType As Enums.ArchitecturalActions
        Get
            Return mActionType
        End Get
        Set(value As Enums.ArchitecturalActions)
            mActionType = value
        End Set
    End Property

    Public Property IsDeleted As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(value As Boolean)
            mIsDeleted = value
        End Set
    End Property

    Public Property TemplateID As Integer
        Get
            Return mTemplateID
        End Get
        Set(value As Integer)
            mTemplateID = value
        End Set
    End Property

    Public Property PDocID As Integer
        Get
            Return mPDocID
        End Get
        Set(value As Integer)
            mPDocID = value
        End Set
    End Property

    Public Property TemplateName As String
        Get
            Return mTemplateName
        End Get
        Set(value As String)
            mTemplateName = value
        End Set
    End Property

    Public Property DocID As Integer
        Get
            Return mDocID
        End Get
        Set(value As Integer)
            mDocID = value
        End Set
    End Property

    Public Property DocName As String
        Get
            Return mDocName
        End Get
        Set(value As String)
            mDocName = value
        End Set
    End Property

    Public Property FeeID As Integer
        Get
            Return mFeeID
        End Get
        Set(value As Integer)
            mFeeID = value
        End Set
    End Property

    Public Property FeeName As String
        Get
            Return mFeeName
        End Get
        Set(value As String)
            mFeeName = value
        End Set
    End Property

    Public Property FeeAmount As Decimal
        Get
            Return mFeeAmount
        End Get
        Set(value As Decimal)
            mFeeAmount = value
        End Set
    End Property

    Public Property RequiredItemID As Integer
        Get
            Return mRequiredItemID
        End Get
        Set(value As Integer)
            mRequiredItemID = value
        End Set
    End Property

    Public Property RequiredItemName As String
        Get
            Return mRequiredItemName
        End Get
        Set(value As String)
            mRequiredItemName = value
        End Set
    End Property

    Public Property AuthorName As String
        Get
            Return mAuthorName
        End Get
        Set(value As String)
            mAuthorName = value
        End Set
    End Property

    ''' <summary>
    ''' On any failure the method returns False and leaves the reason in erMsg, either as ExecuteSP
    ''' set it or as the caught exception's message. On success erMsg is not touched by this method.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Dim prms() As OleDbParameter
        Try
            prms = LoadDBParams()
            ' Returning here skips the ID update, so a failed save leaves mArchitecturalActionID
            ' at its previous value.
            If Not DT.ExecuteSP("[SaveArchitecturalAction]", prms, erMsg) Then Return False
            ' Reads the last parameter because LoadDBParams puts @NewID at the end; moving it or
            ' adding parameters after it would make this read a different value.
            Me.mArchitecturalActionID = iNull(prms(prms.Length - 1).Value, 0, True)
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function


    Private Function LoadDBParams() As OleDbParameter()
        Dim prms As New ArrayList From
            {
            BuildParam.BuildParam(OleDbType.Integer, mArchitecturalActionID, "@ArchitecturalActionID", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.Integer, mArchitecturalID, "@ArchitecturalID", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.LongVarChar, mAction, "@Action", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.Date, mActionDate, "@ActionDate", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.Integer, mActionType, "@ActionType", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.Integer, mStageID, "@StageID", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.Integer, mTemplateID, "@TemplateID", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.Integer, mDocID, "@DocID", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.Integer, mFeeID, "@FeeID", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.Integer, mRequiredItemID, "@RequiredItemID", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
            }
        ' ArrayList.ToArray(Type) returns a typed Array object, and DirectCast only changes its
        ' static type to OleDbParameter() without copying the parameters.
        Return DirectCast(prms.ToArray(GetType(OleDbParameter)), OleDbParameter())
    End Function
End Class
