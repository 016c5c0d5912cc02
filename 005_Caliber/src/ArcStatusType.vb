' Holds one status record, whose StatusType is one of the nested ArcStatusTypes values. It is
' filled from a DataRow or left at defaults, edited through its properties, and written back by
' Save. Save sends the fields as an ordered parameter list to the SaveArcStatusType stored
' procedure, then copies the generated ID from the last output parameter into mStatusID. ToString
' gives the status text for display.
Imports AlmeVo
Imports SharedObjects

Public Class ArcStatusType
    Private mStatusID As Integer = 0
    Private mStatusType As ArcStatusTypes
    Private mStatusText As String = ""
    ''' <summary>
    ''' The DataRow constructor never reads this, so loaded records start as not deleted.
    ''' </summary>
    Private mIsDeleted As Boolean = False

    Public Sub New(dr As DataRow)
        mStatusID = xNullFunctions.iNull(dr("StatusID"))
        ' The integer is assigned to the enum without checks, so values other than 0 to 2 are kept
        ' with no named member.
        mStatusType = xNullFunctions.iNull(dr("StatusType"))
        mStatusText = xNullFunctions.sNull(dr("StatusText"))
    End Sub
    Public Sub New()

    End Sub
#Region "Properties"
    Public Property StatusID() As Integer
        Get
            StatusID = mStatusID
        End Get
        Set(Value As Integer)
            mStatusID = Value
        End Set
    End Property
    Public Property StatusType() As ArcStatusTypes
        Get
            StatusType = mStatusType
        End Get
        Set(Value As ArcStatusTypes)
            mStatusType = Value
        End Set
    End Property
    Public Property StatusText() As String
        Get
            StatusText = mStatusText
        End Get
        Set(Value As String)
            mStatusText = Value
        End Set
    End Property

    Public Property IsDeleted As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(Value As Boolean)
            mIsDeleted = Value
        End Set
    End Property
#End Region

    Enum ArcStatusTypes
        Standard = 0
        Approved = 1
        Rejected = 2
    End Enum
    ''' <summary>
    ''' On an exception, erMsg takes its message and False is returned.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim Params() As OleDb.OleDbParameter = LoadDBParams()

            If Not DT.ExecuteSP("[SaveArcStatusType]", Params, erMsg) Then
                Return False
            End If

            ' Depends on @NewID being built last in LoadDBParams; a parameter added after it would
            ' be read here instead.
            mStatusID = iNull(Params(Params.Length - 1).Value)

            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function
    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Dim Params As New ArrayList
        Params.Add(BuildParam(OleDb.OleDbType.Integer, mStatusID, "@StatusID", ParameterDirection.Input))
        Params.Add(BuildParam(OleDb.OleDbType.Integer, mStatusType, "@StatusType", ParameterDirection.Input))
        Params.Add(BuildParam(OleDb.OleDbType.LongVarChar, mStatusText, "@StatusText", ParameterDirection.Input))
        Params.Add(BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input))
        ' Every save sends the current user's RefID from gUsr.
        Params.Add(BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input))
        Params.Add(BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

        Return Params.ToArray(GetType(OleDb.OleDbParameter))
    End Function
    Public Overrides Function ToString() As String
        Return mStatusText

    End Function
End Class
