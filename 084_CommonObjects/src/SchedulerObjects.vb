' Holds one parameter of a scheduled task and writes it to the database. SchedulerItemParameter is
' filled either from a DataRow or through its property setters. Save then builds the OleDb
' parameter array with LoadDBParams and runs the SaveScheduleItemParam stored procedure. The only
' state passed back is the key: when the item had no ID yet, Save copies the @NewID output value
' into mID. SchedulerObjects has no members.
Imports System.Data.OleDb
Imports AlmeVo

Public Class SchedulerObjects

End Class
Public Class SchedulerItemParameter
    Private mID As Integer = 0
    Private mTaskTypeID As Enums.TaskTypes
    Private mParamType As Enums.SchedulerParamTypes
    Private mParamValue As String = ""
    Private mParamValue2 As String = ""
    Private mParentID As Integer = 0
    Private mIsDeleted As Boolean = False
    ''' <summary>
    ''' Reads each column by name, so the row must contain ID, TaskTypeID, ParamType, ParentID,
    ''' IsDeleted, ParamValue and ParamValue2; a missing column makes the DataRow indexer throw
    ''' ArgumentException.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mID = AlmeVo.xNullFunctions.iNull(dr("ID"))
        mTaskTypeID = AlmeVo.xNullFunctions.iNull(dr("TaskTypeID"))
        mParamType = AlmeVo.xNullFunctions.iNull(dr("ParamType"))
        mParentID = AlmeVo.xNullFunctions.iNull(dr("ParentID"))
        mIsDeleted = AlmeVo.xNullFunctions.bNull(dr("IsDeleted"))
        mParamValue = AlmeVo.xNullFunctions.sNull(dr("ParamValue"))
        mParamValue2 = AlmeVo.xNullFunctions.sNull(dr("ParamValue2"))
    End Sub
    Public Sub New()

    End Sub



    Public Property TaskTypeID As Enums.TaskTypes
        Get
            Return mTaskTypeID
        End Get
        Set(ByVal value As Enums.TaskTypes)
            mTaskTypeID = value
        End Set
    End Property
    Public Property ParamType As Enums.SchedulerParamTypes
        Get
            Return mParamType
        End Get
        Set(ByVal value As Enums.SchedulerParamTypes)
            mParamType = value
        End Set
    End Property
    Public Property ParamValue As String
        Get
            Return mParamValue
        End Get
        Set(ByVal value As String)
            mParamValue = value
        End Set
    End Property
    Public Property ParamValue2 As String
        Get
            Return mParamValue2
        End Get
        Set(ByVal value As String)
            mParamValue2 = value
        End Set
    End Property
    Public Property ParentID As Integer
        Get
            Return mParentID
        End Get
        Set(ByVal value As Integer)
            mParentID = value
        End Set
    End Property
    Public Property IsDeleted As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal value As Boolean)
            mIsDeleted = value
        End Set
    End Property

    Public Sub SetID(ByVal id As Integer)
        mID = id
    End Sub
    Public Property ID As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property
    Public Function LoadDBParams(ByVal RefID As Integer) As OleDbParameter()
        Dim myParams As New ArrayList
        With myParams
            .Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mID, "@ID"))
            .Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mTaskTypeID, "@TaskTypeID"))
            .Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mParamType, "@ParamType"))
            .Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mParamValue, "@ParamValue"))
            .Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mParamValue2, "@ParamValue2"))
            .Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mParentID, "@ParentID"))
            .Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted"))
            .Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, RefID, "@UserID"))
            ' Sent with value 0 and read back by Save after the procedure has run.
            .Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        End With
        Return myParams.ToArray(GetType(OleDbParameter))
    End Function
    ''' <summary>
    ''' Returns True on success. erMsg is passed through to ExecuteSP and is overwritten with the
    ''' exception message if anything in the block throws.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim params As OleDbParameter() = LoadDBParams(SharedObjects.Globals.gUsr.RefID)
            If Not Globals.DT.ExecuteSP("[SaveScheduleItemParam]", params, erMsg) Then
                Return False
            End If

            ' Only a new item (mID 0) takes the returned key; an item loaded with ID 12 stays 12
            ' whatever @NewID holds.
            If mID = 0 Then
                mID = AlmeVo.xNullFunctions.iNull(params(params.Length - 1).Value)
            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
End Class
