' Holds one client's override of a delinquency fee, filled either from a DataRow or starting from
' a client ID alone, and written back through the SaveDelinquencyStageFeeOverride stored
' procedure. Save builds its parameters with LoadDBPararms, runs the procedure, then copies the
' trailing output parameter into mOverrideID. The fields are the only shared state, so anything
' set through the properties before Save is what gets sent.
Imports AlmeVo.xNullFunctions
Imports AlmeVo.BuildParam
Imports SharedObjects
Imports System.Data.OleDb

<Serializable()> Public Class DelinquencyFeeOverride

    Private mOverrideID As Integer = 0
    Private mClientID As Integer = 0
    Private mFeeID As Integer = 0
    Private mStageID As Integer = 0
    Private mProcessID As Integer = 0
    Private mAmount As Decimal = 0
    Private mPercentageAmount As Decimal = 0
    Private mOriginalAmount As Decimal = 0
    Private mPercentage As Boolean = False
    Private mPostingCodeID As Integer = 0
    Private mDescription As String = ""
    Private mFeeTypeID As Integer = 0
    Private mFeeTypeName As String = ""
    Private mInclude As Boolean = False
    Private mIsDeleted As Boolean = False

    ''' <summary>
    ''' Every other field keeps its default; ClientID has no setter, so the client fixed here or
    ''' read from the row cannot change later.
    ''' </summary>
    Public Sub New(ByVal iClientID As Integer)

        mClientID = iClientID

    End Sub

    ''' <summary>
    ''' Each column read unconditionally must exist in the row's table, since indexing a DataRow by
    ''' a missing column name throws; PostingCodeID and IsDeleted are not read and keep their
    ''' defaults.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)

        mOverrideID = iNull(dr("OverrideID"), , True)
        mClientID = iNull(dr("ClientID"), , True)
        mFeeID = iNull(dr("FeeID"), , True)
        mStageID = iNull(dr("StageID"), , True)
        mProcessID = iNull(dr("ProcessID"), , True)
        mAmount = decNull(dr("Amount"), , True)
        mPercentage = bNull(dr("Percentage"), , True)
        mDescription = sNull(dr("Description"), , True)
        mFeeTypeID = iNull(dr("FeeTypeID"), , True)
        mFeeTypeName = sNull(dr("FeeTypeName"), , True)
        mInclude = bNull(dr("Included"), , True)

        ' Optional columns: when the source table lacks them, the fields stay 0.
        If dr.Table.Columns.Contains("OriginalAmount") Then
            mOriginalAmount = decNull(dr("OriginalAmount"), , True)
        End If

        If dr.Table.Columns.Contains("PercentageAmount") Then
            mPercentageAmount = decNull(dr("PercentageAmount"), , True)
        End If

    End Sub

    Public ReadOnly Property ClientID() As Integer
        Get
            Return mClientID
        End Get
    End Property

    Public Property FeeID() As Integer
        Get
            Return mFeeID
        End Get
        Set(ByVal Value As Integer)
            mFeeID = Value
        End Set
    End Property

    Public Property StageID() As Integer
        Get
            Return mStageID
        End Get
        Set(ByVal Value As Integer)
            mStageID = Value
        End Set
    End Property

    Public Property ProcessID() As Integer
        Get
            Return mProcessID
        End Get
        Set(ByVal Value As Integer)
            mProcessID = Value
        End Set
    End Property

    Public Property Include() As Boolean
        Get
            Return mInclude
        End Get
        Set(ByVal Value As Boolean)
            mInclude = Value
        End Set
    End Property

    Public Property IsDeleted() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            mIsDeleted = Value
        End Set
    End Property

    Public Property Amount() As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal Value As Decimal)
            mAmount = Value
        End Set
    End Property

    Public Property OriginalAmount() As Decimal
        Get
            Return mOriginalAmount
        End Get
        Set(ByVal Value As Decimal)
            mOriginalAmount = Value
        End Set
    End Property

    Public Property Percentage() As Boolean
        Get
            Return mPercentage
        End Get
        Set(ByVal Value As Boolean)
            mPercentage = Value
        End Set
    End Property

    Public Property PercentageAmount() As Decimal
        Get
            Return mPercentageAmount
        End Get
        Set(ByVal Value As Decimal)
            mPercentageAmount = Value
        End Set
    End Property

    Public Property PostingCodeID() As Integer
        Get
            Return mPostingCodeID
        End Get
        Set(ByVal Value As Integer)
            mPostingCodeID = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal Value As String)
            mDescription = Value
        End Set
    End Property

    Public Property FeeTypeID() As Integer
        Get
            Return mFeeTypeID
        End Get
        Set(ByVal Value As Integer)
            mFeeTypeID = Value
        End Set
    End Property

    Public Property FeeTypeName() As String
        Get
            Return mFeeTypeName
        End Get
        Set(ByVal Value As String)
            mFeeTypeName = Value
        End Set
    End Property

    Public Function Save(ByRef erMsg As String) As Boolean

        Try

            Dim Params() As OleDbParameter = LoadDBPararms()

            ' erMsg is passed through by reference, so on a False result the caller sees whatever
            ' message ExecuteSP set, and mOverrideID keeps its previous value.
            If Not DT.ExecuteSP("[SaveDelinquencyStageFeeOverride]", Params, erMsg) Then
                Return False
            End If

            ' Relies on @NewID being the last parameter LoadDBPararms builds; with ten parameters
            ' that is index 9, so adding one after it would make this read the wrong value.
            mOverrideID = iNull(Params(Params.Length - 1).Value, , True)
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    Public Function LoadDBPararms() As OleDbParameter()

        ' OleDb binds stored procedure parameters by position, not name, so this order must match
        ' the procedure's declaration. StageID, ProcessID, PostingCodeID, OriginalAmount,
        ' Description and the fee type values are not among them.
        Dim paramlist As New ArrayList From {
        BuildParam(OleDbType.Integer, mOverrideID, "@OverrideID"),
        BuildParam(OleDbType.Integer, mClientID, "@ClientID"),
        BuildParam(OleDbType.Integer, mFeeID, "@FeeID"),
        BuildParam(OleDbType.Decimal, mAmount, "@Amount"),
        BuildParam(OleDbType.Boolean, mPercentage, "@Percentage"),
        BuildParam(OleDbType.Decimal, mPercentageAmount, "@PercentageAmount"),
        BuildParam(OleDbType.Boolean, mInclude, "@Included"),
        BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted"),
        BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID"),
        BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
    }

        ' ToArray with a type yields an OleDbParameter array, converted implicitly to the declared
        ' return type.
        Return paramlist.ToArray(GetType(OleDbParameter))

    End Function

End Class
