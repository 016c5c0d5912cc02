' Holds one recurring billing definition for a client: its amount, calculation type, frequency,
' date range, posting code and the units it covers. The data-row constructors fill the fields and
' find the posting code, either in a supplied table or by its own query. Save writes every field
' through one stored procedure, takes the new ID from the last output parameter, and then queues
' one item command per entry in Items plus a reset command. LoadTransactionItems turns the unit
' rows of a posting run into BillingTransactionRecord entries in TransactionItems and works out
' each amount from CalcType. NextPostingDate must be set before that call, because it picks the
' exceptions that apply and the rental fee period.
Imports System.Data.OleDb
Imports AlmeVo
Imports AlmeVo.Enums
Imports CaliberData
Imports LoggingService

Public Class BillingRecord
    Private mBillingRecordID As Integer
    Private mClientID As Integer
    Private mName As String
    Private mPostingCodeID As Integer
    ''' <summary>
    ''' Starts as an empty PostingCode, so a record whose posting code row is not found still
    ''' returns an object rather than Nothing.
    ''' </summary>
    Private mPostingCode As New PostingCode
    Private mDescription As String = ""
    Private mAmount As Decimal
    Private mCalcType As Integer
    Private mPostingDay As Integer
    Private mFrequency As Frequencies
    Private mStartDate As Date
    Private mEndDate As Date
    Private mACH As Boolean
    Private mCostCenterID As Integer
    Private mBilledItemType As BilledItemTypes
    Private mRecordNumber As Integer
    Private mAppendFrequency As Boolean
    Private mAssetTypeID As Integer
    Private mTAcctID As Integer
    ''' <summary>
    ''' Save casts every entry to BillingRecordTag, so this list must hold only that type or Save
    ''' throws an InvalidCastException.
    ''' </summary>
    Private mItems As New ArrayList
    ''' <summary>
    ''' Filled by LoadTransactionItems; while it is non-empty, a call with breload False keeps the
    ''' current contents.
    ''' </summary>
    Private mTransactionItems As New ArrayList
    ''' <summary>
    ''' Not read from the data row; the caller sets it before LoadTransactionItems, which uses it
    ''' for the exception cut-off and the rental fee period.
    ''' </summary>
    Private mNextPostingDate As DateTime
    Private mRegularAssessment As Boolean
    Private mSpecialAssessment As Boolean
    Private mRounding As RoundingOptions
    Private mRentalBRType As RentalBRTypes = RentalBRTypes.RentalUnits
    Private mTempStartDate As Date
    Private mTempEndDate As Date

    Private mURL As String = ""
    ''' <summary>
    ''' Replaced in every constructor by the connection type from Globals.DT.
    ''' </summary>
    Private mConnType As ConnectionTypes = CType(5, ConnectionTypes)
    Private mCNStr As String = ""
    ''' <summary>
    ''' Set only when the source row has an ItemCount column; it stays 0 otherwise and does not
    ''' follow Items.Count.
    ''' </summary>
    Private mItemCount As Integer = 0

    Public Property TempStartDate As Date
        Get
            Return mTempStartDate
        End Get
        Set(value As Date)
            mTempStartDate = value
        End Set
    End Property

    Public Property TempEndDate As Date
        Get
            Return mTempEndDate
        End Get
        Set(value As Date)
            mTempEndDate = value
        End Set
    End Property

    Public Property RentalBRType As RentalBRTypes
        Get
            Return mRentalBRType
        End Get
        Set(value As RentalBRTypes)
            mRentalBRType = value
        End Set
    End Property

    Public Property Rounding As RoundingOptions
        Get
            Return mRounding
        End Get
        Set(value As RoundingOptions)
            mRounding = value
        End Set
    End Property

    Public Property RegularAssessment As Boolean
        Get
            Return mRegularAssessment
        End Get
        Set(value As Boolean)
            mRegularAssessment = value
        End Set
    End Property

    Public Property SpecialAssessment As Boolean
        Get
            Return mSpecialAssessment
        End Get
        Set(value As Boolean)
            mSpecialAssessment = value
        End Set
    End Property

    Public Property BillingRecordID As Integer
        Get
            Return Me.mBillingRecordID
        End Get
        Set(ByVal Value As Integer)
            Me.mBillingRecordID = Value
        End Set
    End Property

    Public Property ClientID As Integer
        Get
            Return Me.mClientID
        End Get
        Set(ByVal Value As Integer)
            Me.mClientID = Value
        End Set
    End Property

    Public Property Name As String
        Get
            Return Me.mName
        End Get
        Set(ByVal Value As String)
            Me.mName = Value
        End Set
    End Property

    Public Property PostingCodeID As Integer
        Get
            Return Me.mPostingCodeID
        End Get
        Set(ByVal Value As Integer)
            Me.mPostingCodeID = Value
        End Set
    End Property

    Public Property PostingCode As PostingCode
        Get
            Return Me.mPostingCode
        End Get
        Set(ByVal Value As PostingCode)
            Me.mPostingCode = Value
        End Set
    End Property

    Public Property Description As String
        Get
            Return Me.mDescription
        End Get
        Set(ByVal Value As String)
            Me.mDescription = Value
        End Set
    End Property

    Public Property Amount As Decimal
        Get
            Return Me.mAmount
        End Get
        Set(ByVal Value As Decimal)
            Me.mAmount = Value
        End Set
    End Property

    Public Property CalcType As Integer
        Get
            Return Me.mCalcType
        End Get
        Set(ByVal Value As Integer)
            Me.mCalcType = Value
        End Set
    End Property

    Public Property PostingDay As Integer
        Get
            Return Me.mPostingDay
        End Get
        Set(ByVal Value As Integer)
            Me.mPostingDay = Value
        End Set
    End Property

    Public Property Frequency As Frequencies
        Get
            Return Me.mFrequency
        End Get
        Set(ByVal Value As Frequencies)
            Me.mFrequency = Value
        End Set
    End Property

    Public Property StartDate As Date
        Get
            Return Me.mStartDate
        End Get
        Set(ByVal Value As Date)
            Me.mStartDate = Value
        End Set
    End Property

    Public Property EndDate As Date
        Get
            Return Me.mEndDate
        End Get
        Set(ByVal Value As Date)
            Me.mEndDate = Value
        End Set
    End Property

    Public Property ACH As Boolean
        Get
            Return Me.mACH
        End Get
        Set(ByVal Value As Boolean)
            Me.mACH = Value
        End Set
    End Property

    Public Property CostCenterID As Integer
        Get
            Return Me.mCostCenterID
        End Get
        Set(ByVal Value As Integer)
            Me.mCostCenterID = Value
        End Set
    End Property

    Public Property BilledItemType As BilledItemTypes
        Get
            Return Me.mBilledItemType
        End Get
        Set(ByVal Value As BilledItemTypes)
            Me.mBilledItemType = Value
        End Set
    End Property

    Public Property RecordNumber As Integer
        Get
            Return mRecordNumber
        End Get
        Set(ByVal Value As Integer)
            mRecordNumber = Value
        End Set
    End Property

    Public Property AppendFrequency As Boolean
        Get
            Return mAppendFrequency
        End Get
        Set(ByVal Value As Boolean)
            mAppendFrequency = Value
        End Set
    End Property
    Public Property AssetTypeID As Integer
        Get
            Return Me.mAssetTypeID
        End Get
        Set(ByVal Value As Integer)
            Me.mAssetTypeID = Value
        End Set
    End Property
    Public Property TAcctID As Integer
        Get
            Return Me.mTAcctID
        End Get
        Set(ByVal Value As Integer)
            Me.mTAcctID = Value
        End Set
    End Property

    Public ReadOnly Property ItemCount As Integer
        Get
            Return Me.mItemCount
        End Get
    End Property

    Public Property Items As ArrayList
        Get
            Return Me.mItems
        End Get
        Set(ByVal Value As ArrayList)
            Me.mItems = Value
        End Set
    End Property

    Public Property TransactionItems As ArrayList
        Get
            Return Me.mTransactionItems
        End Get
        Set(ByVal Value As ArrayList)
            Me.mTransactionItems = Value
        End Set
    End Property

    Public Property NextPostingDate As DateTime
        Get
            Return Me.mNextPostingDate
        End Get
        Set(ByVal Value As DateTime)
            Me.mNextPostingDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Takes the connection settings from Globals.DT and leaves every billing field at its default,
    ''' so BillingRecordID is 0 and Save treats the record as new.
    ''' </summary>
    Public Sub New()
        mConnType = Globals.DT.ConnectionType
        mCNStr = Globals.DT.ConnectionString
        mURL = Globals.DT.URL
    End Sub

    ''' <summary>A record read from its row alone, with no posting-code table (the billing records list).</summary>
    Public Sub New(ByVal dr As DataRow)
        ' Passing Nothing makes the full constructor call LoadPostingCode, which costs one
        ' database query for each record built this way.
        Me.New(dr, Nothing)
    End Sub

    ''' <summary>
    ''' Reads every field from the row and then resolves the posting code. A pcdt table that is
    ''' already loaded lets many records share one query instead of one query each.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByVal pcdt As DataTable)
        mConnType = Globals.DT.ConnectionType
        mCNStr = Globals.DT.ConnectionString
        mURL = Globals.DT.URL
        Me.mBillingRecordID = xNullFunctions.iNull(dr("BillingRecordID"), , True)
        Me.mClientID = xNullFunctions.iNull(dr("ClientID"), , True)
        Me.mName = xNullFunctions.sNull(dr("Name"), , True)
        mPostingCodeID = xNullFunctions.iNull(dr("PostingCodeID"), , True)
        Me.mDescription = xNullFunctions.sNull(dr("Description"), , True)
        Me.mAmount = xNullFunctions.decNull(dr("Amount"), , True)
        Me.mCalcType = xNullFunctions.iNull(dr("CalcType"), , True)
        Me.mPostingDay = xNullFunctions.iNull(dr("PostingDay"), , True)
        Me.mFrequency = xNullFunctions.iNull(dr("Frequency"), , True)
        mStartDate = xNullFunctions.dNull(dr("StartDate"), , True)
        ' Drops the time of day so the dates hold midnight, which is what Expired compares against
        ' today; Save puts a noon time back when it writes.
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = xNullFunctions.dNull(dr("EndDate"), , True)
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 0, 0, 0)
        mACH = xNullFunctions.bNull(dr("ACH"), , True)
        mCostCenterID = xNullFunctions.iNull(dr("CostCenterID"), , True)
        mBilledItemType = xNullFunctions.iNull(dr("BilledItemType"), , True)
        mRecordNumber = xNullFunctions.iNull(dr("RecordNumber"), , True)
        mAppendFrequency = xNullFunctions.bNull(dr("AppendFrequency"), , True)
        mAssetTypeID = xNullFunctions.iNull(dr("AssetTypeID"), , True)
        mTAcctID = xNullFunctions.iNull(dr("TAcctID"), , True)
        ' These columns are optional in the source query; when a column is absent the field keeps
        ' its initial value, such as 0, False or RentalUnits.
        If dr.Table.Columns.Contains("ItemCount") Then
            mItemCount = xNullFunctions.iNull(dr("ItemCount"), , True)
        End If
        If dr.Table.Columns.Contains("RegularAssessment") Then mRegularAssessment = xNullFunctions.bNull(dr("RegularAssessment"), , True)
        If dr.Table.Columns.Contains("SpecialAssessment") Then mSpecialAssessment = xNullFunctions.bNull(dr("SpecialAssessment"), , True)
        If dr.Table.Columns.Contains("Rounding") Then mRounding = xNullFunctions.iNull(dr("Rounding"), , True)
        If dr.Table.Columns.Contains("RentalBRType") Then mRentalBRType = xNullFunctions.iNull(dr("RentalBRType"), , True)

        'load the posting code
        If pcdt IsNot Nothing Then
            ' When several rows match, the last one wins; when none match, the empty PostingCode
            ' set at declaration is kept.
            For Each dr2 As DataRow In pcdt.Select("PostingCodeID = " & xNullFunctions.iNull(mPostingCodeID, 1))
                mPostingCode = New PostingCode(dr2)
            Next dr2
        Else
            LoadPostingCode()
        End If
    End Sub

    ''' <summary>
    ''' True when the end date is today or earlier, so a record ending today already counts as
    ''' expired. A record built with the empty constructor has Date.MinValue as its end date and is
    ''' expired.
    ''' </summary>
    Public ReadOnly Property Expired As Boolean
        Get
            If mEndDate <= Date.Today Then Return True
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Runs the lookup procedure and keeps only the first returned row. If no row comes back,
    ''' mPostingCode is left as it was.
    ''' </summary>
    Private Sub LoadPostingCode()
        Dim ds As New DataSet
        Dim strSQL As String = ""
        strSQL = "EXEC GetPostingCodeFromID " & xNullFunctions.iNull(Me.mPostingCodeID, 1)
        Globals.DT.SelectFill(strSQL, "PC", ds, "")
        For Each dr As DataRow In ds.Tables("PC").Rows
            mPostingCode = New PostingCode(dr)
            Exit For
        Next dr
    End Sub

    Private Function LoadDBParameters() As OleDbParameter()
        Dim dtStart As Date
        Dim dtEnd As Date
        Dim al As New ArrayList
        al.Add(BuildParam.BuildParam(OleDbType.Integer, mBillingRecordID, "@BillingRecordID", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Me.mName), "@Name", ParameterDirection.Input, 200))
        al.Add(BuildParam.BuildParam(OleDbType.Integer, mPostingCodeID, "@PostingCodeID", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDbType.LongVarChar, mDescription, "@Description", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDbType.Decimal, mAmount, "@Amount", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDbType.Integer, mCalcType, "@CalcType", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDbType.Integer, mPostingDay, "@PostingDay", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDbType.Integer, mFrequency, "@Frequency", ParameterDirection.Input))
        ' Stored start and end dates carry a noon time; the constructor strips the time again when
        ' it loads them.
        dtStart = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 12, 0, 0)
        al.Add(BuildParam.BuildParam(OleDbType.Date, xNullFunctions.dNull(dtStart), "@StartDate", ParameterDirection.Input))
        dtEnd = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 12, 0, 0)
        al.Add(BuildParam.BuildParam(OleDbType.Date, xNullFunctions.dNull(dtEnd), "@EndDate", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDbType.Boolean, mACH, "@ACH", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDbType.Integer, mCostCenterID, "@CostCenterID", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDbType.Integer, mBilledItemType, "@BilledItemType", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDbType.Integer, mRecordNumber, "@RecordNumber", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDbType.Integer, mAppendFrequency, "@AppendFrequency", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDbType.Integer, mAssetTypeID, "@AssetTypeID", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDbType.Integer, mTAcctID, "@TacctID", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDbType.Boolean, mRegularAssessment, "@RegularAssessment", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDbType.Boolean, mSpecialAssessment, "@SpecialAssessment", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDbType.Integer, mRounding, "@Rounding", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDbType.Integer, mRentalBRType, "@RentalBRType", ParameterDirection.Input))
        ' Records which user made the change, taken from the globally logged-in user.
        al.Add(BuildParam.BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input))
        al.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        Return al.ToArray(GetType(OleDbParameter))
    End Function


    ''' <summary>
    ''' On a failed save it shows the error and returns False before any items are touched. On
    ''' success it fills in the ID of a new record and then queues the item commands.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        MethodTimeLogger.Enter($"eMsg {eMsg}")

        Try

            Dim op() As OleDbParameter = LoadDBParameters()
            Dim strSQL As String = ""
            If Not Globals.DT.ExecuteSP("SaveBillingRecord", op, eMsg) Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
                Return False
            End If
            ' Only a new record (ID 0 or less) takes the ID from the output parameter; an existing
            ' record keeps its own ID.
            If mBillingRecordID <= 0 Then
                mBillingRecordID = xNullFunctions.iNull(op(op.Length - 1).Value, , True)
            End If
            Dim al As New ArrayList
            ' Each unit in Items gets its own SaveBillingRecordItem command, built against the ID
            ' that is now known.
            For i As Integer = 0 To mItems.Count - 1
                strSQL = "EXEC SaveBillingRecordItem " & xNullFunctions.iNull(mBillingRecordID, 1) & ", " & xNullFunctions.iNull(DirectCast(mItems(i), BillingRecordTag).UnitID, 1) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)
                al.Add(strSQL)
            Next i
            ' The reset command is added after all item commands in the same batch.
            strSQL = "EXEC ResetBillingRecordItemProcessing " & xNullFunctions.iNull(mBillingRecordID, 1) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)
            al.Add(strSQL)
            ' The return value of Save comes from the main save only; the batch call's result does
            ' not change it, though eMsg may carry its message.
            Globals.DT.ExecuteMultipleASYNC(al, eMsg)
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(ex)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Deletes through the generic DeleteObject procedure, passing an object type code, this
    ''' record's ID and the current user. Unlike Save, it returns False without showing a message.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        MethodTimeLogger.Enter($"eMsg {eMsg}")
        Try
            Dim strSQL As String = ""
            strSQL = "EXEC DeleteObject " & xNullFunctions.iNull(CType(29, ObjectTypes), 1) & ", " & xNullFunctions.iNull(mBillingRecordID, 1) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)

            If Not Globals.DT.ExecuteSQL(strSQL, eMsg) Then Return False
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(ex)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' The first five members take the implicit values 0 to 4. RentalOwner (4) is the type that
    ''' makes LoadTransactionItems load rental group rows and fee types.
    ''' </summary>
    Enum BilledItemTypes
        Unit
        BillableAsset
        ScheduleableBillableAsset
        Other
        RentalOwner
        ' Names the 005 (Caliber) files use.
        RentalSpaceType = 5
        Retired = 6
    End Enum

    ''' <summary>
    ''' The alias members share the numeric values of the first two, so either name reads and writes
    ''' the same stored integer.
    ''' </summary>
    Enum RentalBRTypes
        RentalUnits
        RentalGroups
        ' Names the 005 (Caliber) files use.
        Default_Type = RentalUnits
        GroupSelection = RentalGroups
        Group_Invoicing = RentalGroups
    End Enum

    ''' <summary>
    ''' Each alias equals one of the first four members, so Globals.RoundCurrency sees the same
    ''' option whichever name the caller uses.
    ''' </summary>
    Enum RoundingOptions
        DoNotRound
        RoundToNearestDollar
        RoundUpToWholeDollar
        RoundDownToWholeDollar
        ' Names the program (005) uses for the same options.
        AllowDecimalFractions = DoNotRound
        RoundToNearestWholeDollar = RoundToNearestDollar
        RoundUpToNearestWholeDollar = RoundUpToWholeDollar
        RoundDownToNearestWholeDollar = RoundDownToWholeDollar
    End Enum

    ''' <summary>
    ''' Loads the candidate unit rows and the client's billing exceptions. For rental owner records
    ''' it also loads group rows and fee types. It then builds one transaction per unit that is not
    ''' excluded, with an amount chosen by CalcType. The BRI fill runs on a private data object made
    ''' from the stored connection settings, while the rental fills go through Globals.DT.
    ''' </summary>
    Public Sub LoadTransactionItems(breload As Boolean)
        MethodTimeLogger.Enter($"breload {breload}")
        Dim d As CaliberData.Data = Nothing
        Try
            ' With breload False, an existing list is kept and no query runs; passing True forces
            ' a rebuild.
            If Not breload AndAlso mTransactionItems.Count > 0 Then
                Exit Sub
            Else
                Dim ds As New DataSet
                Dim strSQL As String = ""
                ' Disposed at the end of the normal path, or in the Finally block when an early
                ' exit or an error leaves it open.
                d = New CaliberData.Data(mCNStr, mURL, mConnType)
                Dim eMsg As String = ""
                strSQL = "EXEC LoadBillingRecordTransactionItems " & xNullFunctions.iNull(mBillingRecordID, 1) & ", " & xNullFunctions.iNull(mBilledItemType, 1) & ", " & xNullFunctions.iNull(mTAcctID, 1) & ", " & xNullFunctions.dNull(mNextPostingDate, 1) & ", " & xNullFunctions.iNull(mPostingCodeID, 1) & ", " & xNullFunctions.decNull(mAmount, 1) & ", " & xNullFunctions.iNull(mClientID, 1)
                ' This fill's result is not checked. If the BRI table is never created, the loop
                ' further down is skipped and the list is cleared but not refilled.
                d.SelectFill(strSQL, "BRI", ds, eMsg)
                strSQL = "EXEC [GetBillingExceptionsByClient]  " & xNullFunctions.iNull(mClientID, 1)
                ' A failure here exits before mTransactionItems is cleared, so the previous list
                ' stays in place.
                If Not d.SelectFill(strSQL, "Exceptions", ds, eMsg) Then
                    MsgBox(eMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                ' Works out the fee period that ends the day before NextPostingDate. For example,
                ' a monthly record whose next posting falls on the 1st runs from the 1st of the
                ' previous month at 00:00:00 to its last day at 23:59:59.
                If mBilledItemType = BilledItemTypes.RentalOwner Then
                    Dim dt As Date
                    Dim dt2 As Date
                    Dim dtStart As Date
                    Dim dtEnd As Date
                    dt2 = mNextPostingDate.AddDays(-1)
                    ' A frequency outside these four cases leaves dt at its default, so the period
                    ' starts at Date.MinValue.
                    Select Case Frequency
                        Case Frequencies.Annually
                            dt = mNextPostingDate.AddYears(-1)
                        Case Frequencies.Monthly
                            dt = mNextPostingDate.AddMonths(-1)
                        Case Frequencies.Quarterly
                            dt = mNextPostingDate.AddMonths(-3)
                        Case Frequencies.SemiAnnually
                            dt = mNextPostingDate.AddMonths(-6)
                    End Select
                    dtStart = New Date(dt.Year, dt.Month, dt.Day, 0, 0, 0)
                    dtEnd = New Date(dt2.Year, dt2.Month, dt2.Day, 23, 59, 59)
                    Dim op() As OleDbParameter
                    Dim al As New ArrayList
                    al.Add(BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input))
                    al.Add(BuildParam.BuildParam(OleDbType.Date, dtStart, "@StartDate", ParameterDirection.Input))
                    al.Add(BuildParam.BuildParam(OleDbType.Date, dtEnd, "@EndDate", ParameterDirection.Input))
                    al.Add(BuildParam.BuildParam(OleDbType.Integer, mBillingRecordID, "@BillingRecordID", ParameterDirection.Input))

                    op = al.ToArray(GetType(OleDbParameter))
                    If Not Globals.DT.ExecuteSPFill("[LoadRentalGroupBillingRecordItems]", op, "RGBRI", ds, eMsg) Then
                        MsgBox(eMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    ' A CalcType of -100 or less holds a fee type ID as a multiple of -100; for
                    ' example, -200 gives @SystemRentalFeeTypeID 2. The RGBRI and RFT tables that
                    ' the Is < -99 case reads are filled only in this RentalOwner branch.
                    If mCalcType <= -100 Then
                        al = New ArrayList From {BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input), BuildParam.BuildParam(OleDbType.Integer, mCalcType / 100 * -1, "@SystemRentalFeeTypeID", ParameterDirection.Input)}
                        op = al.ToArray(GetType(OleDbParameter))
                        If Not Globals.DT.ExecuteSPFill("[LoadRentalMgmtFeeTypesForBilling]", op, "RFT", ds, eMsg) Then
                            MsgBox(eMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If
                    End If
                End If

                Dim iSQFT As Integer = 0
                Dim dSQFTRent As Decimal
                ' Works out a rate per square foot across the client's billable area. For example,
                ' an Amount of 1200 over 600 square feet gives 2, so a 150 square foot unit is
                ' billed 300.00. When the total is 0 the rate stays 0 and every amount is 0.
                If mCalcType = -2 Then
                    strSQL = "EXEC GetTotalSQFootage " & xNullFunctions.iNull(mClientID, 1) & ", " & xNullFunctions.iNull(mBillingRecordID, 1)
                    If Not d.SelectScalarInteger(strSQL, iSQFT, eMsg) Then
                        MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    If iSQFT <> 0 Then dSQFTRent = (Me.mAmount / iSQFT)
                ElseIf mCalcType > 0 Then
                    strSQL = "EXEC [LoadUnitBillingRecordItemFields] " & xNullFunctions.iNull(mClientID, 1)
                    If Not d.SelectFill(strSQL, "BRIF", ds, eMsg) Then
                        MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                End If

                Dim dSQFT As Integer = 0
                ' Cleared only after all needed tables have loaded, so the early exits above keep
                ' the previous items.
                mTransactionItems.Clear()
                If ds.Tables("BRI") IsNot Nothing Then
                    For Each dr As DataRow In ds.Tables("BRI").Rows
                        Dim bAdd As Boolean = True
                        ' A unit account is skipped when an exception for this record, or for all
                        ' records (-1), ends on or after NextPostingDate.
                        For Each dr2 As DataRow In ds.Tables("Exceptions").Select("UnitAccountID = " & xNullFunctions.iNull(dr("UnitAccountID")))
                            If (xNullFunctions.iNull(dr2("BillingRecordID")) = mBillingRecordID Or xNullFunctions.iNull(dr2("BillingRecordID")) = -1) AndAlso xNullFunctions.dNull(dr2("EndDate")) >= mNextPostingDate Then
                                bAdd = False
                            End If
                        Next dr2
                        If bAdd Then
                            ' For CalcType 0 the amount stays as this constructor set it from the
                            ' row.
                            Dim btr As New BillingTransactionRecord(dr, mBillingRecordID)
                            Select Case mCalcType
                                Case 0
                                Case -1
                                    ' Splits Amount evenly over every BRI row, including rows
                                    ' skipped by exceptions. For example, 1000 over 3 rows gives
                                    ' 333.33 each before RoundCurrency.
                                    btr.Amount = Globals.RoundCurrency(mRounding, System.Math.Round(mAmount / ds.Tables("BRI").Rows.Count, 2))
                                ' Each unit's BillableSQFT times the rate worked out above,
                                ' rounded to cents and then by the record's rounding option.
                                Case -2
                                    'SQFT

                                    btr.Amount = Globals.RoundCurrency(mRounding, System.Math.Round(dSQFTRent * xNullFunctions.iNull(dr("BillableSQFT")), 2))
                                    dSQFT = dSQFT + xNullFunctions.iNull(dr("BillableSQFT"))
                                Case -3, -5
                                    ' Amount times the unit's BillingValue. 500 × 0.02 gives
                                    ' 10.00; -5 holds its percent as a fraction (0.10 for 10%).
                                    btr.Amount = Globals.RoundCurrency(mRounding, System.Math.Round(mAmount * xNullFunctions.decNull(dr("BillingValue")), 2))
                                Case -4
                                    ' Takes the unit's own rental amount, with only the record's
                                    ' rounding option applied.
                                    btr.Amount = Globals.RoundCurrency(mRounding, xNullFunctions.decNull(dr("RentalAmount")))
                                Case Is > 0
                                    ' Uses only the first matching parameter row, read as a
                                    ' percent. For example, Amount 200 with ParameterValue 15
                                    ' gives 200 × 0.15 = 30.00. If no row matches, the amount is
                                    ' unchanged.
                                    For Each drbrif As DataRow In ds.Tables("BRIF").Select("UnitID = " & xNullFunctions.iNull(dr("UnitID")) & " AND ParameterID = " & xNullFunctions.iNull(mCalcType, 1))
                                        btr.Amount = Globals.RoundCurrency(mRounding, System.Math.Round(mAmount * System.Math.Round(xNullFunctions.decNull(drbrif("ParameterValue")) / 100, 8), 2))
                                        Exit For
                                    Next drbrif
                                ' Checked after Is > 0, so CalcType values from -6 to -99
                                ' match no case and leave the amount unchanged.
                                Case Is < -99
                                    ' For each child unit account under this unit account, fixed
                                    ' fees are added, and percent fees take the absolute rents
                                    ' charged or received times the rate, raised to MinimumAmount
                                    ' when lower. For example, 8% of 1500 is 120, which becomes
                                    ' 150 if the minimum is 150. Fees are added to the existing
                                    ' amount without RoundCurrency.
                                    For Each drgbri As DataRow In ds.Tables("RGBRI").Select("ParentUnitAccountID = " & xNullFunctions.iNull(dr("UnitAccountID")))
                                        Dim dTotalFees As Decimal = 0
                                        For Each dr2 As DataRow In ds.Tables("RFT").Select("UnitID = " & xNullFunctions.iNull(drgbri("UnitID"), 1))
                                            Select Case CType(xNullFunctions.iNull(dr2("FeeType")), RentalMgmtFee.MgmtFeeTypes)
                                                Case RentalMgmtFee.MgmtFeeTypes.Fixed
                                                    dTotalFees += xNullFunctions.decNull(dr2("Amount"))
                                                Case RentalMgmtFee.MgmtFeeTypes.PercentRentsBilled
                                                    Dim dDec As Decimal = xNullFunctions.decNull(dr2("Amount")) / 100
                                                    Dim dRent As Decimal = 0
                                                    dRent = (System.Math.Abs(xNullFunctions.decNull(drgbri("RentsCharged"))) * dDec)
                                                    If dRent < xNullFunctions.decNull(dr2("MinimumAmount")) Then
                                                        dRent = xNullFunctions.decNull(dr2("MinimumAmount"))
                                                    End If
                                                    dTotalFees += dRent
                                                Case RentalMgmtFee.MgmtFeeTypes.PercentRentsCollected
                                                    Dim dDec As Decimal = xNullFunctions.decNull(dr2("Amount")) / 100
                                                    Dim dRent As Decimal = 0
                                                    dRent = (System.Math.Abs(xNullFunctions.decNull(drgbri("RentsReceived"))) * dDec)
                                                    If dRent < xNullFunctions.decNull(dr2("MinimumAmount")) Then
                                                        dRent = xNullFunctions.decNull(dr2("MinimumAmount"))
                                                    End If
                                                    dTotalFees += dRent
                                            End Select
                                        Next dr2
                                        btr.Amount += dTotalFees

                                    Next drgbri
                            End Select
                            ' Every transaction takes the record-level ACH flag and posting code,
                            ' whatever the unit row held.
                            btr.ACH = mACH
                            btr.PostingCode = mPostingCode
                            ' The month prefix comes from the transaction's own PostingDate, not
                            ' from NextPostingDate.
                            If mAppendFrequency Then
                                btr.Description = GetPrefix(btr.PostingDate) & btr.Description
                            End If
                            ' Duplicate rows for the same unit account, unit and record are
                            ' dropped, and the first one built is kept.
                            If Not CheckContains(mTransactionItems, btr) Then
                                mTransactionItems.Add(btr)
                            End If
                        End If
                    Next dr
                End If
                ' Setting d to Nothing stops the Finally block from disposing it a second time.
                d.Dispose()
                d = Nothing
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(ex)
            Throw
        Finally
            If d IsNot Nothing Then d.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Scans linearly for an entry with the same unit account, unit and billing record IDs. Every
    ''' element of ar must be a BillingTransactionRecord or the loop cast throws.
    ''' </summary>
    Shared Function CheckContains(ar As ArrayList, btr As BillingTransactionRecord) As Boolean
        MethodTimeLogger.Enter($"ar {ar}| btr {btr}")
        Try
            For Each btr2 As BillingTransactionRecord In ar
                If btr2.UnitAccountID = btr.UnitAccountID And btr2.UnitID = btr.UnitID And btr2.BillingRecordID = btr.BillingRecordID Then Return True
            Next btr2
            Return False
        Catch ex As Exception
            MethodTimeLogger.Fault(ex)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Choose picks the month name by its 1-based number, so a date in March of year Y gives "March
    ''' Y - ". Month is always 1 to 12, so a name is always found.
    ''' </summary>
    Shared Function GetPrefix(ByVal dt As Date) As String
        MethodTimeLogger.Enter($"dt {dt}")
        Try
            Return Choose(dt.Month, "January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December") & " " & dt.Year & " - "
        Catch ex As Exception
            MethodTimeLogger.Fault(ex)
            Throw
        End Try
    End Function

End Class
