' Holds one billing record's settings, read from a DataRow, and builds its per-unit transaction
' items by running stored procedures and pricing each row according to the record's calc type.
' LoadTransactionItems fills mTransactionItems, and GetNextUnitTAcctAmount then totals those items
' for one unit account and T account, so it returns 0 until a load has succeeded. BillingRecordTag
' gathers one unit's square footage, billing value, rental amount and parameter rows from a "BRIF"
' table, and each parameter row becomes a BRPercentField.
Imports CaliberData
Imports AlmeVo.Enums
Imports AlmeVo
Imports Caliber.TaskAgent
Imports Caliber.Base
Imports CommonClasses
Imports CommonClasses.Caliber.Base.Entities

Public Class BillingRecordShort
    Private mBillingRecordID As Integer
    Private mClientID As Integer
    Private mAmount As Decimal
    Private mCalcType, mPostingDay As Integer
    Private mFrequency As Enums.Frequencies
    Private mStartDate As DateTime
    Private mEndDate As DateTime
    Private mCostCenterID As Integer
    Private mBilledItemType As BillingRecord.BilledItemTypes
    Private mRecordNumber, mTAcctID As Integer
    Private mItems As New ArrayList()
    ''' <summary>
    ''' Holds BillingTransactionRecordShort objects only; GetNextUnitTAcctAmount casts every entry
    ''' to that type, so any other object in the list makes it throw.
    ''' </summary>
    Private mTransactionItems As New ArrayList()
    Private mNextPostingDate As Date

#Region "Properties"
    Public Property BillingRecordID() As Integer
        Get
            Return mBillingRecordID
        End Get
        Set(ByVal Value As Integer)
            mBillingRecordID = Value
        End Set
    End Property
    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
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
    Public Property CalcType() As Integer
        Get
            Return mCalcType
        End Get
        Set(ByVal Value As Integer)
            mCalcType = Value
        End Set
    End Property
    Public Property PostingDay() As Integer
        Get
            Return mPostingDay
        End Get
        Set(ByVal Value As Integer)
            mPostingDay = Value
        End Set
    End Property
    Public Property Frequency() As Enums.Frequencies
        Get
            Return mFrequency
        End Get
        Set(ByVal Value As Enums.Frequencies)
            mFrequency = Value
        End Set
    End Property
    Public Property StartDate() As DateTime
        Get
            Return mStartDate
        End Get
        Set(ByVal Value As DateTime)
            mStartDate = Value
        End Set
    End Property
    Public Property EndDate() As DateTime
        Get
            Return mEndDate
        End Get
        Set(ByVal Value As DateTime)
            mEndDate = Value
        End Set
    End Property
    Public Property CostCenterID() As Integer
        Get
            Return mCostCenterID
        End Get
        Set(ByVal Value As Integer)
            mCostCenterID = Value
        End Set
    End Property
    Public Property BilledItemType() As BillingRecord.BilledItemTypes
        Get
            Return mBilledItemType
        End Get
        Set(ByVal Value As BillingRecord.BilledItemTypes)
            mBilledItemType = Value
        End Set
    End Property
    Public Property RecordNumber() As Integer
        Get
            Return mRecordNumber
        End Get
        Set(ByVal Value As Integer)
            mRecordNumber = Value
        End Set
    End Property
    Public Property TAcctID() As Integer
        Get
            Return mTAcctID
        End Get
        Set(ByVal Value As Integer)
            mTAcctID = Value
        End Set
    End Property
    Public Property Items() As ArrayList
        Get
            Return mItems
        End Get
        Set(ByVal Value As ArrayList)
            mItems = Value
        End Set
    End Property
    Public Property TransactionItems() As ArrayList
        Get
            Return mTransactionItems
        End Get
        Set(ByVal Value As ArrayList)
            mTransactionItems = Value
        End Set
    End Property
    Public Property NextPostingDate() As Date
        Get
            Return mNextPostingDate
        End Get
        Set(ByVal Value As Date)
            mNextPostingDate = Value
        End Set
    End Property

#End Region


#Region " Methods "

    ''' <summary>
    ''' Sums the amounts of every loaded transaction whose unit account and T account both match,
    ''' including negative ones. The description comes from the last matching item with a positive
    ''' amount, and stays unchanged if there is none. For example, matches of 50, -20 and 30 return
    ''' 60 with the description of the 30 item.
    ''' </summary>
    Public Function GetNextUnitTAcctAmount(ByVal UnitAccountID As Integer, ByVal tAcctID As Integer, ByRef FutureAmountDescription As String) As Decimal
        GetNextUnitTAcctAmount = 0
        For Each BillTrans As BillingTransactionRecordShort In mTransactionItems
            If BillTrans.UnitAccountID = UnitAccountID And tAcctID = BillTrans.TAcctID Then
                GetNextUnitTAcctAmount += BillTrans.Amount
                If BillTrans.Amount > 0 Then
                    FutureAmountDescription = BillTrans.Description
                End If
            End If
        Next
    End Function

    Sub New()
    End Sub 'New
    ''' <summary>
    ''' Each column goes through xNullFunctions so that database nulls become plain values.
    ''' StartDate and EndDate are then rebuilt at midnight so that their time part is dropped.
    ''' </summary>
    Sub New(ByVal dr As DataRow)
        mBillingRecordID = xNullFunctions.iNull(dr("BillingRecordID"))
        mClientID = xNullFunctions.iNull(dr("ClientID"))
        mAmount = xNullFunctions.decNull(dr("Amount"))
        mCalcType = xNullFunctions.iNull(dr("CalcType"))
        mPostingDay = xNullFunctions.iNull(dr("PostingDay"))
        mFrequency = xNullFunctions.iNull(dr("Frequency"))
        mStartDate = xNullFunctions.dNull(dr("StartDate"))
        mStartDate = New DateTime(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = xNullFunctions.dNull(dr("EndDate"))
        mEndDate = New DateTime(mEndDate.Year, mEndDate.Month, mEndDate.Day, 0, 0, 0)
        mCostCenterID = xNullFunctions.iNull(dr("CostCenterID"))
        mBilledItemType = xNullFunctions.iNull(dr("BilledItemType"))
        mRecordNumber = xNullFunctions.iNull(dr("RecordNumber"))
        mTAcctID = xNullFunctions.iNull(dr("TAcctID"))
    End Sub
    ''' <summary>
    ''' Replaces mTransactionItems only after every needed query succeeds. On any failed query it
    ''' exits before the Clear, so items from an earlier load stay in place. Only the first query
    ''' fails silently; the later ones show the error in a message box.
    ''' </summary>
    Sub LoadTransactionItems()
        ' load transactions based on billing record calctype
        Dim DS As New DataSet
        Dim Err As String = ""
        Dim SQL As String = ""
        Dim TotalSQFT As Integer
        Dim dmultiplier As Decimal
        '*** INSERT TRANSACTIONS FOR ALL UNITS
        SQL = "EXEC [LoadBillingRecordTransactionItemsShort] " & iNull(mBillingRecordID) & ", " & iNull(mBilledItemType) & ", " & iNull(mTAcctID) & ", " & decNull(mAmount)
        ' The first query returns one row per transaction into table "BRI", using this record's
        ' ID, item type, T account and amount as arguments.
        If Not DT.SelectFill(SQL, "BRI", DS, Err) Then
            Exit Sub
        End If
        ' dmultiplier is only set in this branch, so it stays 0 otherwise. When TotalSQFT is 0,
        ' the multiplier also stays 0.
        If mCalcType = -2 Then
            '*** If we are doing sqfoot based, get the total sqfoot
            SQL = "EXEC GetTotalSQFootage " & iNull(mClientID) & ", " & iNull(mBillingRecordID)
            ' The total footage feeds the per-square-foot rate used by the SQFT case below. For
            ' example, an amount of 1000 over 400 total feet gives 2.5 per foot.
            If Not DT.SelectScalarInteger(SQL, TotalSQFT, Err) Then
                MsgBox(Err, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            Else
                ' calculate the amount based on the total sq footage
                If TotalSQFT <> 0 Then dmultiplier = mAmount / TotalSQFT
            End If
        ElseIf mCalcType > 0 Then
            ' load the unit parameter values
            SQL = "EXEC [LoadUnitBillingRecordItemFields] " & iNull(mClientID)
            ' The "BRIF" rows hold each unit's parameter values. They are only loaded for positive
            ' calc types, which are the ones the Case Is > 0 branch looks up.
            If Not DT.SelectFill(SQL, "BRIF", DS, Err) Then
                MsgBox(Err, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
        End If
        ' add the transaction item from select
        mTransactionItems.Clear()
        If DS.Tables("BRI") Is Nothing = False Then
            For Each DR As DataRow In DS.Tables("BRI").Rows
                Dim BRTR As New BillingTransactionRecordShort(DR, mBillingRecordID)
                ' modify the reccurring amount at this point if calc type is other than non-reccurring
                Select Case mCalcType
                    Case Enums.BillingRecordCalcTypes.EvenDist ' spread the amount evenly across the transactions 
                        ' Each row gets the rounded share. For example, 100 over 3 rows gives
                        ' 33.33 each, so the rows total 99.99 and the one-cent remainder is placed
                        ' on no row.
                        BRTR.Amount = Math.Round(mAmount / DS.Tables("BRI").Rows.Count, 2)
                    Case Enums.BillingRecordCalcTypes.SQFT
                        ' This uses the rate computed from GetTotalSQFootage and is not rounded.
                        ' For example, a rate of 2.5 and 120 billable feet gives 300. The amount
                        ' is 0 when the rate was never set or the total footage was 0.
                        BRTR.Amount = dmultiplier * xNullFunctions.iNull(DR("BillableSQFT"))
                    Case Enums.BillingRecordCalcTypes.BillingValue
                        ' The record amount is multiplied directly by the unit's BillingValue
                        ' column, with no rounding.
                        BRTR.Amount = mAmount * xNullFunctions.decNull(DR("BillingValue"))
                    Case Is > 0 ' for unit parameter calc types multiply the percentage by the amount
                        ' Finds this unit's row for the parameter whose ID equals the calc type.
                        ' Only the first match is used, because of the Exit For. For example, an
                        ' amount of 500 and a ParameterValue of 12.5 gives 62.50. With no match,
                        ' the constructor amount is kept.
                        Dim drar() As DataRow = DS.Tables("BRIF").Select("UnitID = " & xNullFunctions.iNull(DR("UnitID")) & " AND ParameterID = " & iNull(mCalcType))
                        For Each DRU In drar
                            BRTR.Amount = Math.Round(mAmount * (xNullFunctions.decNull(DRU("ParameterValue")) / 100), 2)
                            Exit For
                        Next
                End Select
                mTransactionItems.Add(BRTR)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Builds a label from the month's name, the year and a trailing " - ". Choose picks the name
    ''' by the month number, from 1 to 12.
    ''' </summary>
    Private Function GetPrefix(ByVal dt As Date) As String
        Return Choose(dt.Month, "January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December") & " " & dt.Year & " - "
    End Function


#End Region

End Class
''' <summary>
''' Gathers one unit's figures along with its parameter rows, so that a caller can look up a
''' parameter by its ID through GetPercentField.
''' </summary>
Public Class BillingRecordTag

    Private mUnitId, mSQFt As Integer
    Private mBillingValue, mRentalAmount As Decimal
    Private mPercentFields As ArrayList
    ''' <summary>
    ''' Starts as Unit, and no member of this class changes or exposes it.
    ''' </summary>
    Private mBRItemType As BillingRecord.BilledItemTypes = BillingRecord.BilledItemTypes.Unit
    ''' <summary>
    ''' The dataset must contain a "BRIF" table, or Tables("BRIF") returns Nothing and the Select
    ''' call throws. The matching rows are sorted by ParameterID before they are wrapped.
    ''' </summary>
    Public Sub New(ByVal iUnitID As Integer, ByVal iSQFT As Integer, ByVal iBillingVal As Decimal, ByVal dRentalAmount As Decimal,
                   ByVal ds As DataSet)
        mUnitId = iUnitID
        mSQFt = iSQFT
        mBillingValue = iBillingVal
        mRentalAmount = dRentalAmount
        mPercentFields = New ArrayList
        For Each dr As DataRow In ds.Tables("BRIF").Select("UnitID = " & xNullFunctions.iNull(mUnitId, 1, True), "ParameterID")
            Dim brp As New BRPercentField(dr)
            mPercentFields.Add(brp)
        Next
    End Sub
#Region "Properties"
    Public Property PercentFields() As ArrayList
        Get
            Return mPercentFields
        End Get
        Set(ByVal Value As ArrayList)
            mPercentFields = Value
        End Set
    End Property
    Public Property UnitID() As Integer
        Get
            Return mUnitId
        End Get
        Set(ByVal Value As Integer)
            mUnitId = Value
        End Set
    End Property

    Public Property SQFT() As Integer
        Get
            Return mSQFt
        End Get
        Set(ByVal Value As Integer)
            mSQFt = Value
        End Set
    End Property

    Public Property BillingValue() As Decimal
        Get
            Return mBillingValue
        End Get
        Set(ByVal Value As Decimal)
            mBillingValue = Value
        End Set
    End Property

    Public Property RentalAmount() As Decimal
        Get
            Return mRentalAmount
        End Get
        Set(ByVal Value As Decimal)
            mRentalAmount = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Searches the list in order and returns the first field whose ParamEnumID matches. It returns
    ''' Nothing when the unit has no such parameter, so callers must check for it.
    ''' </summary>
    Public Function GetPercentField(ByVal ParamTypeID As Integer) As BRPercentField
        For Each bp As BRPercentField In mPercentFields
            If bp.ParamEnumID = ParamTypeID Then Return bp
        Next
        Return Nothing
    End Function
End Class

''' <summary>
''' Wraps one parameter row. Its ParameterValue column is the same one that LoadTransactionItems
''' divides by 100 and treats as a percentage.
''' </summary>
Public Class BRPercentField
    Private mParamName As String = ""
    Private mParamEnumID As Integer = 0
    Private mParamValue As Decimal = 0

    ''' <summary>
    ''' The row must have Parameter, ParameterID and ParameterValue columns. Null values are turned
    ''' into plain values through xNullFunctions.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mParamName = xNullFunctions.sNull(dr("Parameter"))
        mParamEnumID = xNullFunctions.iNull(dr("ParameterID"))
        mParamValue = xNullFunctions.decNull(dr("ParameterValue"))
    End Sub
#Region "Properties"
    Public Property ParamName() As String
        Get
            Return mParamName
        End Get
        Set(ByVal Value As String)
            mParamName = Value
        End Set
    End Property

    Public Property ParamEnumID() As Integer
        Get
            Return mParamEnumID
        End Get
        Set(ByVal Value As Integer)
            mParamEnumID = Value
        End Set
    End Property

    Public Property ParamValue() As Decimal
        Get
            Return mParamValue
        End Get
        Set(ByVal Value As Decimal)
            mParamValue = Value
        End Set
    End Property

#End Region
End Class
