' Represents one action recorded against an arc step and writes it to the database. An instance is
' filled either through its properties or from a DataRow. Save has LoadDBParams turn the fields
' into an ordered set of OLE DB parameters, then runs the SaveArcStepAction stored procedure
' through CaliberData.Data. Failures come back as a False result with the reason in the ByRef
' erMsg, and saving also normalises ActionDate on the instance itself.
Imports System.Data
Imports System.Data.OleDb
Imports CaliberData.Data
Public Class ArcStepAction
    Private mID As Integer = 0
    Public ReadOnly Property ID() As Integer
        Get
            Return mID
        End Get
    End Property
    Private mArcID As Integer = 0
    Public Property ArcID() As Integer
        Get
            Return mArcID
        End Get
        Set(ByVal value As Integer)
            mArcID = value
        End Set
    End Property
    Private mStepID As Integer = 0
    Public Property StepID() As Integer
        Get
            Return mStepID
        End Get
        Set(ByVal value As Integer)
            mStepID = value
        End Set
    End Property
    Private mStageID As Integer = 0
    Public Property StageID() As Integer
        Get
            Return mStageID
        End Get
        Set(ByVal value As Integer)
            mStageID = value
        End Set
    End Property
    Private mStepType As AlmeVo.Enums.ArcStepActions = 0
    Public Property StepType() As AlmeVo.Enums.ArcStepActions
        Get
            Return mStepType
        End Get
        Set(ByVal value As AlmeVo.Enums.ArcStepActions)
            mStepType = value
        End Set
    End Property
    Private mStepText As String = ""
    Public Property StepText() As String
        Get
            Return mStepText
        End Get
        Set(ByVal value As String)
            mStepText = value
        End Set
    End Property
    Private mTemplateID As Integer = 0
    Public Property TemplateID() As Integer
        Get
            Return mTemplateID
        End Get
        Set(ByVal value As Integer)
            mTemplateID = value
        End Set
    End Property
    Private mRefID As Integer = 0
    Public Property RefID() As Integer
        Get
            Return mRefID
        End Get
        Set(ByVal value As Integer)
            mRefID = value
        End Set
    End Property
    ''' <summary>
    ''' Left unset this holds Date.MinValue, which LoadDBParams treats like any value before 2001
    ''' and replaces with today's date.
    ''' </summary>
    Private mActionDate As Date
    Public Property ActionDate() As Date
        Get
            Return mActionDate
        End Get
        Set(ByVal value As Date)
            mActionDate = value
        End Set
    End Property
    Private mIsDeleted As Boolean = False
    Public Property IsDeleted() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal value As Boolean)
            mIsDeleted = value
        End Set
    End Property
    Private mBatchID As Integer = 0
    Public Property BatchID() As Integer
        Get
            Return mBatchID
        End Get
        Set(ByVal value As Integer)
            mBatchID = value
        End Set
    End Property
    Private mActualDate As Date
    Public Property ActualDate() As Date
        Get
            Return mActualDate
        End Get
        Set(ByVal value As Date)
            mActualDate = value
        End Set
    End Property
    Public Sub New()

    End Sub
    Public Sub New(ByVal dr As DataRow)
        mID = AlmeVo.xNullFunctions.iNull(dr("ID"))
        mStageID = AlmeVo.xNullFunctions.iNull(dr("StageID"))
        mStepID = AlmeVo.xNullFunctions.iNull(dr("StepID"))
        mStepType = AlmeVo.xNullFunctions.iNull(dr("StepType"))
        mRefID = AlmeVo.xNullFunctions.iNull(dr("RefID"))
        mActionDate = AlmeVo.xNullFunctions.dNull(dr("ActionDate"))
        mStepText = AlmeVo.xNullFunctions.sNull(dr("StepText"))
    End Sub

    ''' <summary>
    ''' Returns True only when both parameter building and the stored procedure call succeed.
    ''' Exceptions, including one from constructing the data object, are caught and their message is
    ''' placed in erMsg.
    ''' </summary>
    Public Function Save(ByRef erMsg As String, ByVal cnSTR As String, ByVal wsURL As String, ByVal cntype As AlmeVo.Enums.ConnectionTypes, ByVal usrid As Integer) As Boolean
        Try
            Dim prms As OleDbParameter() = Nothing
            ' A failure here has already written erMsg, and no connection object is created.
            If Not LoadDBParams(prms, usrid, erMsg) Then Return False
            Dim db As CaliberData.Data = New CaliberData.Data(cnSTR, wsURL, cntype)
            If Not db.ExecuteSP("[SaveArcStepAction]", prms, erMsg) Then Return False
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Changes mActionDate as a side effect, so ActionDate read after a Save shows the date that
    ''' was actually sent.
    ''' </summary>
    Private Function LoadDBParams(ByRef prms As OleDbParameter(), ByVal userid As Integer, ByRef ermsg As String) As Boolean
        Try
            ' Any date before 2001 is treated as missing and replaced with today's date.
            If mActionDate < #1/1/2001# Then mActionDate = DateTime.Today
            ' Drops the time of day, so 2:30 PM on a given day is sent as midnight of that same
            ' day.
            mActionDate = New Date(mActionDate.Year, mActionDate.Month, mActionDate.Day, 0, 0, 0)
            Dim plist As New ArrayList
            ' The parameter names and their order must match what SaveArcStepAction expects. ArcID
            ' is sent under the name @ArcItemID.
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mID, "@ID"))
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mArcID, "@ArcItemID"))
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mStageID, "@StageID"))
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mStepID, "@StepID"))
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mStepType, "@StepType"))
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.LongVarChar, mStepText, "@StepText"))
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mTemplateID, "@TemplateID"))
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mRefID, "@RefID"))
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Date, mActionDate, "@ActionDate"))
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mBatchID, "@BatchID"))
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted"))
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, userid, "@UserID"))
            prms = plist.ToArray(GetType(OleDbParameter))
            Return True
        Catch ex As Exception
            ermsg = ex.Message
            Return False
        End Try
    End Function
End Class
