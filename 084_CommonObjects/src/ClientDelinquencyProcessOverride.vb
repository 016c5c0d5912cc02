' Holds one client's override of a delinquency process and persists it through a stored procedure.
' An instance comes either from a database row or from a client and process pair, and its settings
' are then changed through the properties. Save builds the parameter array from the current field
' values, runs the procedure, and reads the new ID back from the last parameter. That ID is then
' sent with any later save of the same object.
Imports AlmeVo
''' <summary>
''' A client-specific override of a process's start days, balance range and fee cost-center choice.
''' IsDeleted is sent with the save rather than removing anything here.
''' </summary>
Public Class ClientDelinquencyProcessOverride
    Dim mID As Integer = 0
    Dim mDelinquencyProcessID As Integer = 0
    Dim mClientID As Integer = 0
    Dim mDaysToStartProcess As Integer = 0
    Dim mMinimumBalance As Decimal = 0
    Dim mMaximumBalance As Decimal = 0
    Dim mIsDeleted As Boolean = False
    Dim mCostCenterOption As AlmeVo.Enums.DelinquencyFeeCostCenterOption = 0
    Dim mSpecifiedFeeCostCenter As Integer = 0
    ''' <summary>
    ''' Each column is read by name, so the row must contain every one of these columns or the
    ''' DataRow indexer throws. Null values fall back to 0, or to False for IsDeleted.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mID = xNullFunctions.iNull(dr("ID"), 0, True)
        mClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
        mDelinquencyProcessID = xNullFunctions.iNull(dr("DelinquencyProcessID"), 0, True)
        mDaysToStartProcess = xNullFunctions.iNull(dr("DaysToStartProcess"), 0, True)
        mMinimumBalance = xNullFunctions.decNull(dr("MinimumBalance"), 0, True, Nothing)
        mMaximumBalance = xNullFunctions.decNull(dr("MaximumBalance"), 0, True, Nothing)
        ' The stored integer is cast to the enum without a range check. An unknown number stays
        ' as-is.
        mCostCenterOption = CType(xNullFunctions.iNull(dr("FeeCostCenterOption"), 0, True), AlmeVo.Enums.DelinquencyFeeCostCenterOption)
        mSpecifiedFeeCostCenter = xNullFunctions.iNull(dr("FeeCostCenterID"), 0, True)
        mIsDeleted = xNullFunctions.bNull(dr("IsDeleted"), 0, True)
    End Sub
    ''' <summary>
    ''' Every other field keeps its initializer: ID 0, zero days and balances, option 0, no fee cost
    ''' center, and not deleted.
    ''' </summary>
    Public Sub New(iClientID As Integer, iDelProcessID As Integer)
        mClientID = iClientID
        mDelinquencyProcessID = iDelProcessID

    End Sub

    ''' <summary>
    ''' Only these settings are public. ID, client and process are fixed at construction and leave
    ''' the object only through the save parameters.
    ''' </summary>
    Public Property DaysToStartProcess() As Integer
        Get
            Return mDaysToStartProcess
        End Get
        Set(ByVal Value As Integer)
            mDaysToStartProcess = Value
        End Set
    End Property

    Public Property MinimumBalance() As Decimal
        Get
            Return mMinimumBalance
        End Get
        Set(ByVal Value As Decimal)
            mMinimumBalance = Value
        End Set
    End Property

    Public Property MaximumBalance() As Decimal
        Get
            Return mMaximumBalance
        End Get
        Set(ByVal Value As Decimal)
            mMaximumBalance = Value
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

    Public Property FeeCostCenterOption() As AlmeVo.Enums.DelinquencyFeeCostCenterOption
        Get
            Return mCostCenterOption
        End Get
        Set(ByVal Value As AlmeVo.Enums.DelinquencyFeeCostCenterOption)
            mCostCenterOption = Value
        End Set
    End Property
    Public Property FeeCostCenterID() As Integer
        Get
            Return mSpecifiedFeeCostCenter
        End Get
        Set(ByVal Value As Integer)
            mSpecifiedFeeCostCenter = Value
        End Set
    End Property

    ''' <summary>
    ''' OleDb binds parameters by position, not by name, so this order must match the stored
    ''' procedure's parameter list. Save also depends on the output parameter being added last.
    ''' </summary>
    Private Function LoadDBParamArray() As OleDb.OleDbParameter()
        Dim al As New ArrayList
        al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mID, "@ID", ParameterDirection.Input, 0))
        al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
        al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mDelinquencyProcessID, "@DelinquencyProcessID", ParameterDirection.Input, 0))
        al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mDaysToStartProcess, "@DaysToStartProcess", ParameterDirection.Input, 0))
        al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Decimal, mMinimumBalance, "@MinimumBalance", ParameterDirection.Input, 0))
        al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Decimal, mMaximumBalance, "@MaximumBalance", ParameterDirection.Input, 0))
        ' The enum is sent as its underlying integer, the same number the row constructor casts
        ' back.
        al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mCostCenterOption, "@FeeCostCenterOption", ParameterDirection.Input, 0))
        al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mSpecifiedFeeCostCenter, "@FeeCostCenterID", ParameterDirection.Input, 0))
        al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0))
        ' Every save is stamped with the current user's RefID.
        al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
        ' Must stay the final element, because Save reads op(op.Length - 1) as the new ID. Adding
        ' a parameter after it would make Save read the wrong value.
        al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

        Return CType(al.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
    End Function
    ''' <summary>
    ''' Returns False and sets erMsg on failure, and never throws. mID changes only after ExecuteSP
    ''' succeeds.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            ' Built fresh on every call, so each save sends the current property values and the ID
            ' from any earlier successful save.
            Dim op As OleDb.OleDbParameter() = LoadDBParamArray()
            If Not Globals.DT.ExecuteSP("[SaveDelinquencyProcessOverride]", op, erMsg) Then Return False
            ' After a successful save the object holds the database ID, so a second Save sends
            ' that ID instead of 0.
            mID = xNullFunctions.iNull(op(op.Length - 1).Value, 0, True)
        Catch ex As Exception
            ' This also catches failures while the parameters are built, such as reading the
            ' current user, so those come back through erMsg as well.
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
End Class
