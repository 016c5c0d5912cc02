' Represents one problem status row, maps its base maintenance status to a label, and saves it
' through a stored procedure. The row constructor loads ID, text, base type and the system-type
' flag; IsDeleted is never read from the row and starts False. Save sends the current values and,
' on success, adopts the ID returned in the output parameter.
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects

Public Class ProblemStatus
	Private mStatusID      As Int32	= 0
	Private mStatus        As String = ""
    Private mBaseType      As MaintenanceStatuses = 0
    Private mIsDeleted     As Boolean = False
    Private mbIsSystemType As Boolean = False

    Public Sub New()
        mbIsSystemType = False

    End Sub


    ''' <summary>
    ''' This is the only place the system-type flag is set, since IsSystemType has no setter.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
		Me.mStatusID = (xNullFunctions.iNull(dr("StatusID"), 0, True))
		Me.mStatus = (xNullFunctions.sNull(dr("Status"), 0, True))
        Me.mBaseType = (xNullFunctions.iNull(dr("BaseType"), 0, True))
        Me.mbIsSystemType = (xNullFunctions.bNull(dr("SystemType"), 0, True))

    End Sub

    Public Property IsDeleted As Boolean
        Set(value As Boolean)
            mIsDeleted = value
        End Set
        Get
            Return mIsDeleted
        End Get
    End Property


    Public Property StatusID As Integer
        Set(value As Integer)
            mStatusID = value
		End Set
        Get
            Return mStatusID
        End Get
    End Property


Public Property Status As String
    Set(value As String)
        mStatus = value
    End Set
    Get
        Return mStatus
    End Get
End Property
Public Property BaseType As MaintenanceStatuses
    Set(value As MaintenanceStatuses)
        mBaseType = value
    End Set
    Get
        Return mBaseType
    End Get
End Property

    ''' <summary>
    ''' Turns the base type into a display label; any value outside the four handled members yields
    ''' an empty string.
    ''' </summary>
    Public Function BaseTypeString() As String
        Select Case mBaseType
            Case MaintenanceStatuses.Closed
                Return "Closed"
            Case MaintenanceStatuses.Monitored
                Return "Monitored"
            Case MaintenanceStatuses.Open
                Return "Open"
            Case MaintenanceStatuses.ServiceRequest
                Return "Service Request"
            Case Else
                Return ""
        End Select

    End Function

    Public ReadOnly Property IsSystemType As Boolean
        Get
            Return mbIsSystemType
        End Get
    End Property

    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Return New ArrayList From {
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mStatusID, "@StatusID", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDb.OleDbType.VarChar, mStatus, "@StatusText", ParameterDirection.Input, mStatus.Length),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, mBaseType, "@BaseType", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)}.ToArray(GetType(OleDb.OleDbParameter))
    End Function

    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim p() As System.Data.OleDb.OleDbParameter = LoadDBParams()
            If Not Globals.DT.ExecuteSP("[SaveProblemStatus]", p, erMsg) Then
                Return False
            End If
            ' An insert returns its new ID here, and the object's ID is refreshed before success
            ' is reported.
            Me.mStatusID = xNullFunctions.iNull(p(p.Length - 1).Value, 0, True)
            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the status text, so the object shows by its text wherever it is turned into text.
    ''' </summary>
    Public Overrides Function ToString() As String
    Return mStatus
End Function

End Class
