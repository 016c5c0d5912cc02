' Represents one violation monitored reason: its ID, its text and a deleted flag. Objects come
' from database rows through the DataRow constructor, and LoadAll builds a list of the reasons
' that are not deleted, sorted by text. Save inserts the reason with a stored procedure and reads
' back the new ID, while Delete calls the delete procedure and marks the object deleted only if
' that call succeeds. Both report failure by returning False and filling erMsg instead of
' throwing.
Imports AlmeVo
Imports SharedObjects

Public Class ViolationMonitoredReason


#Region "Private Variables"

    Private mID As Integer = 0

    Private mReason As String = ""

    Private mIsDeleted As Boolean = False

#End Region

#Region "Public Properties"

    Public Property ID As Integer
        Get
            ID = mID
        End Get
        Set(value As Integer)
            mID = value
        End Set
    End Property

    Public Property Reason As String
        Get
            Reason = mReason
        End Get
        Set(value As String)
            mReason = value
        End Set
    End Property

    Public Property IsDeleted As Boolean
        Get
            IsDeleted = mIsDeleted
        End Get
        Set(value As Boolean)
            mIsDeleted = value
        End Set
    End Property

#End Region

#Region "Constructors"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The column names must match those selected in LoadAll. mIsDeleted stays False because
    ''' LoadAll reads only rows with IsDeleted = 0.
    ''' </summary>
    Public Sub New(dr As DataRow)
        mID = xNullFunctions.iNull(dr("ViolationMonitoredReasonID"))
        mReason = xNullFunctions.sNull(dr("Reason"))
    End Sub

#End Region

#Region "Methods"

    Public Overrides Function ToString() As String
        ToString = mReason
    End Function

    ''' <summary>
    ''' Only the reason text and the current user's RefID are sent, never mID, so each successful
    ''' call goes through the add procedure.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try

            Dim myParams As OleDb.OleDbParameter() = New ArrayList() From {
                            BuildParam.BuildParam(OleDb.OleDbType.VarChar, mReason, "@Reason", ParameterDirection.Input, 255),
                            BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID"),
                            BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
                        }.ToArray(GetType(OleDb.OleDbParameter))

            If Not Globals.DT.ExecuteSP("[AddViolationMonitoredReason]", myParams, erMsg) Then
                Return False
            End If
            ' @NewID is the last entry in the parameter array, so Length - 1 reads it; reordering
            ' the list would read the wrong value.
            mID = xNullFunctions.iNull(myParams(myParams.Length - 1).Value)

            Return True

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function

    Public Function Delete(ByRef erMsg As String) As Boolean

        Try

            Dim myParams As OleDb.OleDbParameter() = New ArrayList() From {
                            BuildParam.BuildParam(OleDb.OleDbType.Integer, mID, "@ViolationMonitoredReasonID"),
                            BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID")
                        }.ToArray(GetType(OleDb.OleDbParameter))

            If Not Globals.DT.ExecuteSP("[DeleteViolationMonitoredReason]", myParams, erMsg) Then
                Return False
            End If

            ' The flag is set only after the procedure reports success; mID is kept unchanged.
            mIsDeleted = True
            Return True

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function

#End Region

#Region "Shared Methods"

    Public Shared Function LoadAll(ByRef erMsg As String) As List(Of ViolationMonitoredReason)
        Dim Reasons As New List(Of ViolationMonitoredReason)

        Dim ds As New DataSet

        Dim mySQL As String = "SELECT ViolationMonitoredReasonID, Reason FROM ViolationMonitoredReasons WHERE IsDeleted = 0 ORDER BY Reason"
        ' On failure this returns an empty list with erMsg filled, so an empty result alone does
        ' not tell failure apart from having no rows.
        If Not Globals.DT.SelectFill(mySQL, "VMR", ds, erMsg) Then
            Return Reasons
        End If

        For Each dr As DataRow In ds.Tables("VMR").Rows
            Reasons.Add(New ViolationMonitoredReason(dr))
        Next

        Return Reasons

    End Function
#End Region

End Class
