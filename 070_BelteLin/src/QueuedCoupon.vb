' A queued coupon record that is written to the database through the SaveQueuedCoupon stored
' procedure. Every field is a public property whose default is zero, False or an unset date. Save
' builds an ordered parameter array from the fields, the current user's ID and an output slot. It
' then runs the procedure through the shared data object and copies the returned ID into ID.
' Failures come back as False with text in erMsg.
Imports CaliberData
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects


Public Class QueuedCoupon
    Private mID As Int32 = 0
    Private mAmount As Decimal = 0.0
    Private mUnitAccountID As Int32 = 0
    Private mStartDate As Date
    Private mEndDate As Date
    Private mFrequency As AlmeVo.Enums.StatementFrequencies = 0
    ''' <summary>
    ''' Date fields that are never set keep Date's default of 1 January of year 1, and that value is
    ''' what gets sent.
    ''' </summary>
    Private mCouponDate As Date
    Private mIsDeleted As Boolean = False
    Private mOutput As Boolean = False
    Private mClientID As Int32 = 0
    Private mTAcctID As Int32 = 0

    Public Property Amount() As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal Value As Decimal)
            mAmount = Value
        End Set
    End Property

    Public Property ClientID() As Int32
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Int32)
            mClientID = Value
        End Set
    End Property

    Public Property CouponDate() As Date
        Get
            Return mCouponDate
        End Get
        Set(ByVal Value As Date)
            mCouponDate = Value
        End Set
    End Property

    Public Property EndDate() As Date
        Get
            Return mEndDate
        End Get
        Set(ByVal Value As Date)
            mEndDate = Value
        End Set
    End Property

    Public Property Frequency() As AlmeVo.Enums.StatementFrequencies
        Get
            Return mFrequency
        End Get
        Set(ByVal Value As AlmeVo.Enums.StatementFrequencies)
            mFrequency = Value
        End Set
    End Property

    Public Property ID() As Int32
        Get
            Return mID
        End Get
        Set(ByVal Value As Int32)
            mID = Value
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

    Public Property Output() As Boolean
        Get
            Return mOutput
        End Get
        Set(ByVal Value As Boolean)
            mOutput = Value
        End Set
    End Property

    Public Property UnitAccountID() As Int32
        Get
            Return mUnitAccountID
        End Get
        Set(ByVal Value As Int32)
            mUnitAccountID = Value
        End Set
    End Property

    Public Property StartDate() As Date
        Get
            Return mStartDate
        End Get
        Set(ByVal Value As Date)
            mStartDate = Value
        End Set
    End Property

    Public Property TAcctID() As Int32
        Get
            Return mTAcctID
        End Get
        Set(ByVal Value As Int32)
            mTAcctID = Value
        End Set
    End Property


    Private Function LoadDBParams(ByVal endDate As Date) As OleDb.OleDbParameter()

        Dim dbParams As ArrayList

        dbParams = New ArrayList

        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mID, "@ID", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mUnitAccountID, "@UnitAccountID", ParameterDirection.Input))
        ' The enum is sent as its underlying integer.
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mFrequency, "@Frequency", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Decimal, mAmount, "@Amount", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mOutput, "@Output", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, mCouponDate, "@CouponDate", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, mStartDate, "@StartDate", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, endDate, "@EndDate", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mTAcctID, "@TAcctID", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input))
        ' Unlike GetNextBatchID, this reads gUsr with no check; if gUsr is Nothing the line
        ' throws, and Save's Catch returns False.
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input))
        dbParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

        ' Passing the element type makes ToArray build an OleDbParameter array, so the conversion
        ' to the return type succeeds.
        Return dbParams.ToArray(GetType(OleDb.OleDbParameter))

    End Function

    Public Function Save(ByRef erMsg As String) As Boolean

        Try
            ' Moves EndDate to one day before the same day of the next month. For example, the 1st
            ' of March becomes the 31st of March. Only the value sent is shifted; the field keeps
            ' its value, so each call to Save shifts from the same date.
            Dim params() As OleDb.OleDbParameter

            params = LoadDBParams(mEndDate.AddMonths(1).AddDays(-1))
            ' The name is qualified as Common_Objects.Globals because this project also defines
            ' its own Globals module.
            If Not Common_Objects.Globals.DT.ExecuteSP("[SaveQueuedCoupon]", params, erMsg) Then Return False
            ' After the call, the last parameter holds the procedure's @NewID output, which
            ' replaces mID, so the next Save sends that value as @ID.
            mID = params(params.Length - 1).Value
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function
End Class
