' Holds one client's recurring billing charge together with that client's coupon and late-fee
' settings, built from billing values and a client-details row. Both constructors move the start
' and end dates to midnight, start BillingRecordIDs with the record's own ID, and fall back to the
' management company's statement day when the client has none. The other members format this state
' for coupon and statement output: due dates, frequency letters and names, mail letters, the
' vendor-prefixed number and the late fee for a charged amount.
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports System.ComponentModel

Public Class ClientBillingRecord

    Private mClientID As Integer = 0
    Private mBillingRecordID As Integer = 0
    Private mFrequency As AlmeVo.Enums.Frequencies = 0
    Private mAmount As Decimal
    Private mDescription As String = ""
    Private mStartDate As Date
    Private mEndDate As Date
    Private mPostingDay As Integer = 1
    Private mTAcctID As Integer = 0
    Private mCalcType As Integer = 0
    ''' <summary>
    ''' Both constructors start this list with the record's own ID; the property setter can replace
    ''' the whole list.
    ''' </summary>
    Private mBillingRecordIDs As ArrayList
    Private mClientCode As String = ""

    Private mClientVendorCode As String = ""
    Private mClientCouponMailCode As AlmeVo.Enums.CouponMailSettings
    Private mCouponType As AlmeVo.Enums.CouponTypes = 0
    Private mStatementDay As Integer = 1
    Private mStatementLateDay As Integer = 1
    Private mStatementLateFee1 As Decimal = 0
    ''' <summary>
    ''' A value of 1 makes GetStatementLateFee a percentage of the charged amount; any other value
    ''' uses the flat StatementLateFee1.
    ''' </summary>
    Private mStatementLateFeeType As Integer = 0
    Private mStatementLateFeePercentage As Decimal = 0

    Private mBACClientNumber As String = ""
    Private mBACClientSuffix As String = ""
    Private mIncludeTransactionAccount As Boolean = False
    Private mCouponMessage1 As String = ""
    Private mCouponMessage2 As String = ""
    Private mUnitAccountID As Integer = 0
    ''' <summary>
    ''' Stays DoNotRound (0) unless the billing row has a Rounding column; no member of this class
    ''' applies it to Amount.
    ''' </summary>
    Private mRounding As RoundingOptions
    ''' <summary>
    ''' Both constructors set this to one less than the statement late days.
    ''' </summary>
    Private mDefaultStatementLateDay As Integer
    Private mIsDefaultTAcct As Boolean

    ''' <summary>
    ''' How a billing record's amount is billed (CalcType). 0 bills the amount as it is; -1 splits
    ''' it over the record's units (coupons); -2 bills it per square foot of the total; -3 times the
    ''' unit's billing value; a positive CalcType is a percent parameter of the unit. The values
    ''' -5 and below are the coupon-only kinds that the billing loader leaves as they are.
    ''' </summary>
    Public Enum CalculationTypes
        FlatAmount = 0
        FlatPerUnit = -1
        PerSF = -2
        PerUnit = -3
        PerSF_Direct = -5
        PercentOfTotalGrouping = -6
        Closing = -7
        FixedAmountOverride = -8
    End Enum

    ''' <summary>
    ''' Only stored here; the rounding is applied by code outside this class, if at all.
    ''' </summary>
    Public Enum RoundingOptions
        DoNotRound = 0
        RoundToNearestDollar = 1
        RoundUpToWholeDollar = 2
        RoundDownToWholeDollar = 3
    End Enum

    ''' <summary>
    ''' Unlike the row-based constructor, this one fixes CalcType at 0, leaves Rounding at
    ''' DoNotRound and reads the statement late days from rrDetails.
    ''' </summary>
    Public Sub New(ByVal iClientID As Integer,
                   ByVal iFrequency As Integer,
                   ByVal dAmount As Decimal,
                   ByVal sDesc As String,
                   ByVal dStartDate As Date,
                   ByVal dEndDate As Date,
                   ByVal iPostingDay As Integer,
                   ByVal iTAcctID As Integer,
                   ByVal rrDetails As DataRow,
                   ByVal iBillingRecordID As Integer,
                   ByVal mgmtCoStatementDay As Integer,
                   ByVal isDefaultTAcct As Boolean)
        mClientID = iClientID
        mBillingRecordID = iBillingRecordID
        mFrequency = iFrequency
        mAmount = dAmount
        mDescription = sDesc
        mStartDate = dStartDate
        ' Times after 13:59 roll forward to midnight of the next day, and earlier times drop to
        ' midnight of the same day, so 14:00 moves ahead a day while 13:59 stays put.
        If mStartDate.Hour > 13 Then
            mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0).AddDays(1)
        Else
            mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        End If

        mEndDate = dEndDate
        ' NumberOfPays later counts months up to the day after this normalised value.
        If mEndDate.Hour > 13 Then
            mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 0, 0, 0).AddDays(1)
        Else
            mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 0, 0, 0)
        End If
        mPostingDay = iPostingDay
        mTAcctID = iTAcctID
        mCalcType = 0
        mBillingRecordIDs = New ArrayList
        mBillingRecordIDs.Add(mBillingRecordID)
        ' These rrDetails columns are read unconditionally, so the row must carry each of them;
        ' only Message1 and Message2 are checked for first.
        mStatementLateDay = xNullFunctions.iNull(rrDetails("StatementLateDays"))
        mStatementLateFee1 = xNullFunctions.decNull(rrDetails("StatementLateFee"))
        mStatementLateFeeType = xNullFunctions.iNull(rrDetails("StatementLateFeeType"))
        mStatementLateFeePercentage = xNullFunctions.decNull(rrDetails("StatementLateFeePercentage"))
        mClientCode = xNullFunctions.sNull(rrDetails("ClientCouponCode"))
        mClientVendorCode = xNullFunctions.sNull(rrDetails("ClientVendorCode"))
        mCouponType = CType(xNullFunctions.iNull(rrDetails("ClientCouponTypeID")), CouponTypes)
        mClientCouponMailCode = CType(xNullFunctions.iNull(rrDetails("ClientCouponMailCode")), CouponMailSettings)
        mStatementDay = xNullFunctions.iNull(rrDetails("StatementDay"))
        mBACClientNumber = xNullFunctions.sNull(rrDetails("BACClientCode"))
        mBACClientSuffix = xNullFunctions.sNull(rrDetails("BACClientSuffix"))
        mIncludeTransactionAccount = xNullFunctions.bNull(rrDetails("BACIncludeTransAccount"))
        ' Without the column the coupon message stays empty.
        If rrDetails.Table.Columns.Contains("Message1") Then
            mCouponMessage1 = xNullFunctions.sNull(rrDetails("Message1"))
        End If
        If rrDetails.Table.Columns.Contains("Message2") Then
            mCouponMessage2 = xNullFunctions.sNull(rrDetails("Message2"))
        End If

        ' A client statement day of 0 means none is set, so the management company's day is used.
        If mStatementDay = 0 Then
            mStatementDay = mgmtCoStatementDay
        End If
        ' Example: 10 late days gives a default late day of 9, and 0 late days gives -1.
        mDefaultStatementLateDay = mStatementLateDay - 1

        mIsDefaultTAcct = isDefaultTAcct

    End Sub

    ''' <summary>
    ''' Builds a record from a billing query row; CalcType and the statement late days come from dr,
    ''' while the coupon, BAC and late-fee settings come from rrDetails.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, rrDetails As DataRow, mgmtCoStatementDay As Integer)
        mClientID = xNullFunctions.iNull(dr("ClientID"))
        mBillingRecordID = xNullFunctions.iNull(dr("BillingRecordID"))
        mFrequency = xNullFunctions.iNull(dr("Frequency"))
        mAmount = xNullFunctions.decNull(dr("Amount"))
        mDescription = xNullFunctions.sNull(dr("Description"))
        mStartDate = xNullFunctions.dNull(dr("StartDate"))
        ' Without this column AccountNumber keeps its empty default.
        If dr.Table.Columns.Contains("AccountNumber") Then AccountNumber = xNullFunctions.sNull(dr("AccountNumber"))
        If mStartDate.Hour > 13 Then
            mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0).AddDays(1)
        Else
            mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        End If

        mEndDate = xNullFunctions.dNull(dr("EndDate"))
        If mEndDate.Hour > 13 Then
            mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 0, 0, 0).AddDays(1)
        Else
            mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 0, 0, 0)
        End If
        mPostingDay = xNullFunctions.iNull(dr("PostingDay"))
        mTAcctID = xNullFunctions.iNull(dr("TAcctID"))
        mCalcType = xNullFunctions.iNull(dr("CalcType"))
        mBillingRecordIDs = New ArrayList
        mBillingRecordIDs.Add(mBillingRecordID)

        ' The late days come from the billing row here, while the fee amount, type and percentage
        ' still come from the client-details row.
        mStatementLateDay = xNullFunctions.iNull(dr("StatementLateDays"))
        mStatementLateFee1 = xNullFunctions.decNull(rrDetails("StatementLateFee"))
        mStatementLateFeeType = xNullFunctions.iNull(rrDetails("StatementLateFeeType"))
        mStatementLateFeePercentage = xNullFunctions.decNull(rrDetails("StatementLateFeePercentage"))

        mClientCode = xNullFunctions.sNull(rrDetails("ClientCouponCode"))
        mClientVendorCode = xNullFunctions.sNull(rrDetails("ClientVendorCode"))
        mCouponType = CType(xNullFunctions.iNull(rrDetails("ClientCouponTypeID")), CouponTypes)
        mClientCouponMailCode = CType(xNullFunctions.iNull(rrDetails("ClientCouponMailCode")), CouponMailSettings)
        mStatementDay = xNullFunctions.iNull(rrDetails("StatementDay"))
        mBACClientNumber = xNullFunctions.sNull(rrDetails("BACClientCode"))
        mBACClientSuffix = xNullFunctions.sNull(rrDetails("BACClientSuffix"))
        mIncludeTransactionAccount = xNullFunctions.bNull(rrDetails("BACIncludeTransAccount"))
        If rrDetails.Table.Columns.Contains("Message1") Then
            mCouponMessage1 = xNullFunctions.sNull(rrDetails("Message1"))
        End If
        If rrDetails.Table.Columns.Contains("Message2") Then
            mCouponMessage2 = xNullFunctions.sNull(rrDetails("Message2"))
        End If

        If mStatementDay = 0 Then
            mStatementDay = mgmtCoStatementDay
        End If
        If dr.Table.Columns.Contains("Rounding") Then
            ' The integer is stored straight into the RoundingOptions enum, so a value outside 0
            ' to 3 is kept as is.
            mRounding = xNullFunctions.iNull(dr("Rounding"))
        End If
        If dr.Table.Columns.Contains("IsDefaultTAcct") Then
            ' The integer converts to Boolean, so any non-zero value is True and 0 is False.
            mIsDefaultTAcct = xNullFunctions.iNull(dr("IsDefaultTAcct"))
        End If
        mDefaultStatementLateDay = mStatementLateDay - 1
    End Sub

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property

    ''' <summary>
    ''' Setting StatementLateDay later does not recompute this value.
    ''' </summary>
    Public Property DefaultStatementLateDay() As Integer
        Get
            Return mDefaultStatementLateDay
        End Get
        Set(value As Integer)
            mDefaultStatementLateDay = value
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

    Public Property IncludeTransactionAccount() As Boolean
        Get
            Return mIncludeTransactionAccount
        End Get
        Set(ByVal value As Boolean)
            mIncludeTransactionAccount = value
        End Set
    End Property
    ''' <summary>
    ''' The getter hands out the list itself, so a caller that adds IDs changes this record's list.
    ''' </summary>
    Public Property BillingRecordIDs() As ArrayList
        Get
            Return mBillingRecordIDs
        End Get
        Set(ByVal value As ArrayList)
            mBillingRecordIDs = value
        End Set
    End Property

    Public ReadOnly Property BillingRecordID() As Integer
        Get
            Return mBillingRecordID
        End Get
    End Property

    Public ReadOnly Property StartDate() As Date
        Get
            Return mStartDate
        End Get
    End Property

    Public ReadOnly Property EndDate() As Date
        Get
            Return mEndDate
        End Get
    End Property

    Public Property Frequency() As AlmeVo.Enums.Frequencies
        Get
            Return mFrequency
        End Get
        Set(ByVal Value As AlmeVo.Enums.Frequencies)
            mFrequency = Value
        End Set
    End Property

    Public Property Rounding() As RoundingOptions
        Get
            Return mRounding
        End Get
        Set(value As RoundingOptions)
            mRounding = value
        End Set
    End Property

    ''' <summary>The unit account's number, when the billing query returns it.</summary>
    Public Property AccountNumber As String = ""

    Public Property TAcctID() As Integer
        Get
            Return mTAcctID
        End Get
        Set(ByVal Value As Integer)
            mTAcctID = Value
        End Set
    End Property
    Public Property IsDefaultTAcctID() As Boolean
        Get
            Return mIsDefaultTAcct
        End Get
        Set(ByVal Value As Boolean)
            mIsDefaultTAcct = Value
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

    Public ReadOnly Property CouponType() As AlmeVo.Enums.CouponTypes
        Get
            Return mCouponType
        End Get
    End Property

    Public Property StatementLateDay() As Integer
        Get
            Return mStatementLateDay
        End Get
        Set(ByVal value As Integer)
            mStatementLateDay = value
        End Set
    End Property

    Public Property StatementLateFee1() As Decimal
        Get
            Return mStatementLateFee1
        End Get
        Set(ByVal value As Decimal)
            mStatementLateFee1 = value
        End Set
    End Property
    ''' <summary>
    ''' With fee type 1 the fee is that percentage of the charged amount, otherwise it is the flat
    ''' fee; for example 1.5 percent of 1234.56 gives 18.5184, which is returned as 18.52.
    ''' </summary>
    Public Function GetStatementLateFee(ByVal CharegedAmount As Decimal) As Decimal
        GetStatementLateFee = 0
        ' Any exception here leaves the result at 0.
        Try
            If mStatementLateFeeType = 1 Then
                GetStatementLateFee = CharegedAmount * (mStatementLateFeePercentage / 100)
            Else
                GetStatementLateFee = StatementLateFee1
            End If
        Catch ex As Exception

        End Try
        ' A negative charged amount or negative fee setting yields 0 rather than a credit.
        If GetStatementLateFee < 0 Then
            GetStatementLateFee = 0
        End If
        ' Math.Round on a Decimal rounds a midpoint to the even digit, so 0.125 becomes 0.12.
        Return Math.Round(GetStatementLateFee, 2)
    End Function


    Public ReadOnly Property Message1() As String
        Get
            Return mCouponMessage1
        End Get
    End Property

    Public ReadOnly Property Message2() As String
        Get
            Return mCouponMessage2
        End Get
    End Property




    ''' <summary>
    ''' Maps the client's mail setting to a one-letter code; any setting not listed gives an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property MailCode() As String
        Get
            Select Case mClientCouponMailCode
                Case CouponMailSettings.MailToBillToAddress
                    Return "B"
                Case CouponMailSettings.MailToClientAddress
                    Return "C"
                Case CouponMailSettings.FaxToClientAddress
                    Return "F"
                Case CouponMailSettings.MailToBillingAddress
                    Return "M"
                Case CouponMailSettings.MailBillToClientCC
                    Return "X"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the start date without a time part and joins the month, the day and the year, each
    ''' passed through Ensure2Digits or Ensure2DigitYear, with slashes.
    ''' </summary>
    Public Function FirstDueDate() As String
        Dim dtTemp As New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day)
        Return Ensure2Digits(dtTemp.Month) & "/" & Ensure2Digits(dtTemp.Day) & "/" & Ensure2DigitYear(dtTemp.Year)
    End Function
    ''' <summary>
    ''' Uses the same parts as FirstDueDate but with no separators.
    ''' </summary>
    Public Function FirstDueDateEvteBex() As String
        Dim dtTemp As New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day)
        Return Ensure2Digits(dtTemp.Month) & Ensure2Digits(dtTemp.Day) & Ensure2DigitYear(dtTemp.Year)
    End Function
    ''' <summary>
    ''' Frequencies other than the four listed return an empty string.
    ''' </summary>
    Public Function FrequencyDigit() As String
        Dim sTemp As String = ""

        Select Case mFrequency
            Case AlmeVo.Enums.Frequencies.Annually
                sTemp = "A"
            Case AlmeVo.Enums.Frequencies.Monthly
                sTemp = "M"
            Case AlmeVo.Enums.Frequencies.Quarterly
                sTemp = "Q"
            Case AlmeVo.Enums.Frequencies.SemiAnnually
                sTemp = "S"
        End Select

        Return sTemp

    End Function
    ''' <summary>
    ''' As with FrequencyDigit, an unlisted frequency gives an empty string.
    ''' </summary>
    Public Function FrequencyString() As String
        Dim sTemp As String = ""

        Select Case mFrequency
            Case AlmeVo.Enums.Frequencies.Annually
                sTemp = "Annually"
            Case AlmeVo.Enums.Frequencies.Monthly
                sTemp = "Monthly"
            Case AlmeVo.Enums.Frequencies.Quarterly
                sTemp = "Quarterly"
            Case AlmeVo.Enums.Frequencies.SemiAnnually
                sTemp = "Semi-Annually"
        End Select

        Return sTemp

    End Function

    ''' <summary>
    ''' A start on the first of a month and an end on the last day of the twelfth month give 12
    ''' monthly, 4 quarterly or 2 semi-annual pays; any other frequency falls through and returns 0.
    ''' </summary>
    Public Function NumberOfPays() As Integer

        Select Case mFrequency
            Case AlmeVo.Enums.Frequencies.Annually
                Return 1
            Case AlmeVo.Enums.Frequencies.Monthly
                ' DateDiff by month counts changes of calendar month and ignores the day, so a
                ' start on the 15th and an end on the 13th of the next month still count as 1.
                Return DateDiff(DateInterval.Month, mStartDate, (mEndDate.AddDays(1)), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
            Case AlmeVo.Enums.Frequencies.Quarterly
                ' The division gives a Double that is converted to Integer on return with rounding
                ' to even, so 7 months gives 2 quarters and 15 months over 6 (2.5) gives 2.
                Return (DateDiff(DateInterval.Month, mStartDate, (mEndDate.AddDays(1)), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) / 3)
            Case AlmeVo.Enums.Frequencies.SemiAnnually
                Return (DateDiff(DateInterval.Month, mStartDate, (mEndDate.AddDays(1)), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) / 6)
        End Select


    End Function

    Public ReadOnly Property SDINumber() As String
        Get
            ' The client code follows the vendor code directly when it has exactly four
            ' characters, otherwise after a hyphen, so vendor V1 with code 12 gives V1-12, and an
            ' empty code gives V1-.
            Return mClientVendorCode & IIf(mClientCode.Length = 4, mClientCode, "-" & mClientCode)
        End Get
    End Property

    Public ReadOnly Property VendorCode() As String
        Get
            Return mClientVendorCode
        End Get
    End Property

    ''' <summary>
    ''' Builds the frequency prefix, the description plus a space only if it is not empty, the
    ''' amount as currency with two decimals, then the short start and end dates; an unlisted
    ''' frequency adds no prefix.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sTemp As String = ""
        Select Case mFrequency
            Case AlmeVo.Enums.Frequencies.Annually
                sTemp = "Annual - "
            Case AlmeVo.Enums.Frequencies.Monthly
                sTemp = "Monthly - "
            Case AlmeVo.Enums.Frequencies.Quarterly
                sTemp = "Quarterly - "
            Case AlmeVo.Enums.Frequencies.SemiAnnually
                sTemp = "Semi-Annual - "
        End Select
        sTemp = sTemp & mDescription
        sTemp = sTemp & IIf(mDescription = "", "", " ")
        sTemp = sTemp & FormatCurrency(mAmount, 2) & " "
        sTemp = sTemp & mStartDate.ToShortDateString & " - " & mEndDate.ToShortDateString
        Return sTemp
    End Function

    Public Property UnitAccountID() As Integer
        Get
            Return mUnitAccountID
        End Get
        Set(ByVal value As Integer)
            mUnitAccountID = value
        End Set
    End Property

    Public Property BACClientNumber() As String
        Get
            Return mBACClientNumber
        End Get
        Set(ByVal value As String)
            mBACClientNumber = value
        End Set
    End Property

    Public Property BACSuffixNumber() As String
        Get
            Return mBACClientSuffix
        End Get
        Set(ByVal value As String)
            mBACClientSuffix = value
        End Set
    End Property
End Class
