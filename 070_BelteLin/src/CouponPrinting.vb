' Turns an account's billing records, loaded by the LoadNewOwnerCouponData procedure, into dated
' coupon amounts, and renders a single coupon image. Both coupon builders work in three stages:
' they compute one per-period amount per billing record from its calculation type, ask
' GetNextPostingDate for successive posting dates, and then merge records that post on the same
' date into one CouponObject holding their sum. PrintCoupon keeps the last CouponSetting in a
' field and reuses it while rows carry the same setting ID.
Imports System.Drawing
Imports Common_Objects
Imports AlmeVo

Public Class CouponPrinting

    ''' <summary>
    ''' Kept between PrintCoupon calls and replaced only when the incoming row's CouponSettingID
    ''' differs from its ID, so a run of coupons sharing one setting builds it once.
    ''' </summary>
    Private mCouponSetting As CouponSetting = Nothing

#Region "Load Coupon Print Objects"
    ''' <summary>
    ''' This populates the coupon array with CouponObjects
    ''' based upon the UnitAccountID and TAcctID 
    ''' This is the original method!!!
    ''' </summary>
    ''' <param name="UnitAccountID"></param>
    ''' <param name="TAcctID"></param>
    ''' <param name="FYStart">This is the current year being edited</param>
    ''' <param name="FYEnd">This is the current year being edited</param>
    ''' <param name="CouponStartDate"></param>
    ''' <param name="CouponEndDate"></param>
    ''' <param name="arCoupObjects">ArrayList of CouponObject Classes</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCouponsObjectsOrig(ByVal UnitAccountID As Integer, ByVal TAcctID As Integer, ByVal FYStart As Date, ByVal FYEnd As Date, ByRef CouponStartDate As Date, ByRef CouponEndDate As Date, ByRef arCoupObjects As ArrayList, ByVal bOnlyCurrent As Boolean, ByRef erMsg As String) As Boolean
        ' GetMethod needs the exact parameter type list, with MakeByRefType for each ByRef
        ' argument, to find this method; if the list stops matching the signature, it returns
        ' Nothing.
        LoggingService.MethodTimeLogger.Enter(GetType(CouponPrinting).GetMethod("GetCouponsObjectsOrig", New Type() {GetType(Integer), GetType(Integer), GetType(Date), GetType(Date), GetType(Date).MakeByRefType(), GetType(Date).MakeByRefType(), GetType(ArrayList).MakeByRefType(), GetType(Boolean), GetType(String).MakeByRefType()}), "AR.Create Coupons", New Object() {UnitAccountID, TAcctID, FYStart, FYEnd, CouponStartDate, CouponEndDate, arCoupObjects, bOnlyCurrent, erMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        ' The inner Try turns any exception into False with the message in erMsg, so the outer
        ' Catch only sees what escapes it. The Finally logs elapsed time on every exit, including
        ' the early Return False.
        Try
            Try

                Dim ds As New DataSet
                Dim UseEndDate As Date
                Dim BRDate As Date
                ' These are starting values only; on the 17th of a month they are the 1st of that
                ' month, the 1st of the next month and the month's last day. Each billing row
                ' overwrites them before use.
                Dim BRBMonth As Date = New Date(Date.Today.Year, Date.Today.Month, 1)
                Dim BRLast As Date = BRBMonth.AddMonths(1)
                Dim BREndDate As Date = BRLast.AddDays(-1)
                Dim CouponArray As New ArrayList
                Dim dr As DataRow
                Dim CalcAmount As Decimal
                Dim BillingUnitCount As Integer
                Dim CouponBR As CouponBRItem

                Dim params() As OleDb.OleDbParameter = New ArrayList(New OleDb.OleDbParameter() _
                                                                     {BuildParam.BuildParam(OleDb.OleDbType.Integer, UnitAccountID, "@UnitAccountID", ParameterDirection.Input),
                                                                     BuildParam.BuildParam(OleDb.OleDbType.Integer, TAcctID, "@TAcctID", ParameterDirection.Input)}).ToArray(GetType(OleDb.OleDbParameter))

                If DT.ExecuteSPFill("[LoadNewOwnerCouponData]", params, "BRData", ds, erMsg) = False Then Return False

                ' Keeps only records in force today: a row goes when today is before its StartDate
                ' or after its EndDate. Rows are gathered first and deleted in a second loop so
                ' the Rows collection is not altered while it is enumerated.
                If bOnlyCurrent Then
                    'delete any non-current billing records
                    Dim arDeleteRows As New ArrayList

                    For Each dr In ds.Tables("BRData").Rows
                        If Date.Today < AlmeVo.xNullFunctions.dNull(dr("StartDate"), 0) Or Date.Today > AlmeVo.xNullFunctions.dNull(dr("EndDate"), 0) Then
                            arDeleteRows.Add(dr)
                        End If
                        ' FYEnd is ByVal, so raising it to the latest EndDate seen, dropped rows
                        ' included, only widens this call's posting window.
                        If AlmeVo.xNullFunctions.dNull(dr("EndDate"), 0) > FYEnd Then
                            FYEnd = AlmeVo.xNullFunctions.dNull(dr("EndDate"), 0)
                        End If
                    Next

                    For Each Drow As DataRow In arDeleteRows
                        Drow.Delete()
                    Next
                    ' AcceptChanges removes the rows marked Deleted, so the next loop never reads
                    ' a deleted row's fields, which would throw.
                    ds.Tables("BRData").AcceptChanges()
                End If

                'first find out how many posting items we need in the coupon arraylist
                For Each dr In ds.Tables("BRData").Rows
                    UseEndDate = FYEnd

                    BRDate = AlmeVo.xNullFunctions.dNull(dr("StartDate"), 0)
                    FYStart = BRDate
                    BRBMonth = New Date(BRDate.Year, BRDate.Month, BRDate.Day, 0, 0, 0)
                    ' Picks the record's first period boundary. Monthly moves to the 1st of the
                    ' month after the start, so a start on the 15th gives the 1st of the next
                    ' month. Quarterly and semiannual jump from the start by 3 or 6 months until
                    ' the boundary is today or later. Annual uses the start's year and month with
                    ' PostingDay as the day. Any other frequency keeps the start date.
                    Select Case AlmeVo.xNullFunctions.iNull(dr("Frequency"), 0)
                        Case Enums.StatementFrequencies.Monthly
                            BRLast = New Date(BRBMonth.Year, BRBMonth.Month, 1)
                            BRBMonth = BRLast.AddMonths(1)
                        Case Enums.StatementFrequencies.Quarterly
                            BRBMonth = FYStart
                            Do While BRBMonth < Date.Today
                                BRBMonth = BRBMonth.AddMonths(3)
                            Loop
                        Case Enums.StatementFrequencies.SemiAnnual
                            BRBMonth = FYStart
                            Do While BRBMonth < Date.Today
                                BRBMonth = BRBMonth.AddMonths(6)
                            Loop
                        Case Enums.StatementFrequencies.Annual
                            Dim BRAnnualStart As Date
                            BRAnnualStart = AlmeVo.xNullFunctions.dNull(dr("StartDate"), 0)
                            ' A PostingDay of zero, or one past that month's length, makes the
                            ' constructor throw, and the inner Catch returns False.
                            BRBMonth = New DateTime(BRAnnualStart.Year, BRAnnualStart.Month, CInt(AlmeVo.xNullFunctions.iNull(dr("PostingDay"), 0)))
                    End Select

                    ' If the first boundary already lies past the fiscal end, the window is
                    ' stretched by a year for this record only; UseEndDate is reset for each row.
                    If BRBMonth > FYEnd Then
                        UseEndDate = FYEnd.AddYears(1)
                    End If
                    ' The day before the boundary seeds NextPostingDate, so the first posting
                    ' found is the first posting-day date after it.
                    BREndDate = BRBMonth.AddDays(-1)
                    CalcAmount = 0.0

                    ' Select Case takes the first matching case, so the named types win over the
                    ' catch-all greater-than case. A CalcType that matches no case leaves the
                    ' amount at zero.
                    Select Case AlmeVo.xNullFunctions.iNull(dr("CalcType"), 0)
                        'this is fine it is not over the whole building.  Flat rate unaffected by # of units
                        Case SharedObjects.ClientBillingRecord.CalculationTypes.FlatAmount
                            CalcAmount = AlmeVo.xNullFunctions.decNull(dr("Amount"), 0)
                        ' The record's Amount is shared across its units, so 1200 over 8 units
                        ' gives 150 before the Rounding setting is applied. A count of zero
                        ' divides by 1, and a failed lookup shows a message box and processing
                        ' goes on.
                        Case SharedObjects.ClientBillingRecord.CalculationTypes.FlatPerUnit
                            'find how many units are on this one
                            BillingUnitCount = 0
                            Dim BRParams As ArrayList = New ArrayList()
                            BRParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, AlmeVo.xNullFunctions.iNull(dr("BillingRecordID"), 0), "@BRID", ParameterDirection.Input))
                            Dim arBRParams() As OleDb.OleDbParameter = Nothing
                            arBRParams = CType(BRParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

                            If Not DT.ExecuteSPScalarInteger("GetTotalBRUnitCount", arBRParams, BillingUnitCount, erMsg) Then _
                                MsgBox(erMsg, vbExclamation, AlmeVo.Globals.gBrandName)

                            Dim iRound As Integer = AlmeVo.xNullFunctions.iNull(dr("Rounding"), 0)
                            CalcAmount = RoundCurrency(iRound, AlmeVo.xNullFunctions.decNull(dr("Amount")) / IIf(BillingUnitCount = 0, 1, BillingUnitCount))
                        ' Amount over the total square footage gives a rate, and the rate is
                        ' multiplied by this account's BillableSQFT. For example, 10000 over 5000
                        ' square feet is 2, and 750 billable square feet gives 1500. A zero total
                        ' divides by 1.
                        Case SharedObjects.ClientBillingRecord.CalculationTypes.PerSF
                            Dim CalcSFAmt1 As Decimal = 0
                            Dim BillingUnitCntSF As Integer = 0
                            Dim BRParams As ArrayList = New ArrayList()
                            BRParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, AlmeVo.xNullFunctions.iNull(dr("BillingRecordID"), 0), "@BRID", ParameterDirection.Input))
                            Dim arBRParams() As OleDb.OleDbParameter = Nothing
                            arBRParams = CType(BRParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

                            If Not DT.ExecuteSPScalarInteger("GetTotalBRSFUnitCount", arBRParams, BillingUnitCntSF, erMsg) Then _
                                MsgBox(erMsg, vbExclamation, AlmeVo.Globals.gBrandName)

                            CalcSFAmt1 = AlmeVo.xNullFunctions.decNull(dr("Amount")) / IIf(BillingUnitCntSF = 0, 1, BillingUnitCntSF)
                            CalcAmount = RoundCurrency(CInt(AlmeVo.xNullFunctions.iNull(dr("Rounding"), 0)), CalcSFAmt1 * AlmeVo.xNullFunctions.iNull(dr("BillableSQFT"), 0))
                        ' Amount times BillingValue is cut to two decimals before rounding, so
                        ' 12.50 times 3 gives 37.50.
                        Case SharedObjects.ClientBillingRecord.CalculationTypes.PerUnit
                            CalcAmount = RoundCurrency(CInt(AlmeVo.xNullFunctions.iNull(dr("Rounding"), 0)), Math.Round(AlmeVo.xNullFunctions.decNull(dr("Amount")) * AlmeVo.xNullFunctions.decNull(dr("BillingValue")), 2))
                        ' Any remaining CalcType above FlatAmount is a percentage of Amount, so
                        ' 2000 with a PercentValue of 2.5 gives 50.00.
                        Case Is > SharedObjects.ClientBillingRecord.CalculationTypes.FlatAmount
                            CalcAmount = RoundCurrency(CInt(AlmeVo.xNullFunctions.iNull(dr("Rounding"), 0)), Math.Round(AlmeVo.xNullFunctions.decNull(dr("Amount")) * (AlmeVo.xNullFunctions.decNull(dr("PercentValue")) / 100), 2))
                    End Select

                    CouponBR = New CouponBRItem(AlmeVo.xNullFunctions.iNull(dr("Frequency"), 0), CalcAmount, AlmeVo.xNullFunctions.dNull(dr("StartDate"), 0), AlmeVo.xNullFunctions.dNull(dr("EndDate"), 0), AlmeVo.xNullFunctions.iNull(dr("PostingDay"), 0))
                    CouponArray.Add(CouponBR)
                    ' Each pass asks for the next posting date after BREndDate and moves the
                    ' boundary onto it. GetNextPostingDate always returns a date later than its
                    ' NextPostingDate, so the dates rise strictly and the loop ends. A date is
                    ' kept only inside both limits and only once.
                    Do While BRBMonth <= UseEndDate And BRBMonth <= CouponBR.EndDate
                        'first get the next billing period
                        BREndDate = GetNextPostingDate(CouponBR.Frequency, CouponBR.PostingDay, BRBMonth, BREndDate)

                        If BREndDate <= UseEndDate And BREndDate <= CouponBR.EndDate Then
                            'now that we have the next posting date lets see if we are ready for it
                            If Not CouponBR.PostingItems.Contains(BREndDate) Then
                                CouponBR.PostingItems.Add(BREndDate)
                            End If
                        End If
                        BRBMonth = BREndDate
                    Loop
                Next

                'now lets create the billing Posting Objects
                Dim PostBRDate As Date
                Dim CoupObject As CouponObject
                Dim arCoupItems As New ArrayList 'this will contain all entries for a coupon/open item row
                ' Far-future and far-past seeds let the first posting date replace both; with no
                ' postings, the caller gets the seeds back.
                CouponStartDate = New Date(2100, 1, 1)
                CouponEndDate = New Date(2000, 1, 1)

                ' Merges posting dates into one coupon per date. The linear search finds a coupon
                ' that an earlier record already made for that date, so records posting 100 and 25
                ' on the same day give one coupon of 125. Coupons stay in first-seen order, not
                ' date order.
                For Each CouponBR In CouponArray
                    For Each PostBRDate In CouponBR.PostingItems
                        CoupObject = Nothing
                        For Each CoupTmp As CouponObject In arCoupItems
                            If CoupTmp.CouponDate = PostBRDate Then
                                CoupObject = CoupTmp
                                Exit For
                            End If
                        Next

                        'couponObject might already exist if we already set up this coupon date from a previous BR
                        If CoupObject Is Nothing Then
                            CoupObject = New CouponObject
                            CoupObject.CouponDate = PostBRDate
                        End If
                        'now that we have a coupon object either already existing or created
                        'add the current BR amount to the coupon
                        CoupObject.Amount += CouponBR.Amount
                        If Not arCoupItems.Contains(CoupObject) Then
                            arCoupItems.Add(CoupObject)
                        End If
                        If PostBRDate < CouponStartDate Then CouponStartDate = PostBRDate
                        If PostBRDate > CouponEndDate Then CouponEndDate = PostBRDate
                    Next
                Next

                ' The caller's variable is pointed at the new list, and nothing from the list it
                ' passed in is carried over.
                arCoupObjects = arCoupItems

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch faultEx As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(CouponPrinting).GetMethod("GetCouponsObjectsOrig", New Type() {GetType(Integer), GetType(Integer), GetType(Date), GetType(Date), GetType(Date).MakeByRefType(), GetType(Date).MakeByRefType(), GetType(ArrayList).MakeByRefType(), GetType(Boolean), GetType(String).MakeByRefType()}), faultEx)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(CouponPrinting).GetMethod("GetCouponsObjectsOrig", New Type() {GetType(Integer), GetType(Integer), GetType(Date), GetType(Date), GetType(Date).MakeByRefType(), GetType(Date).MakeByRefType(), GetType(ArrayList).MakeByRefType(), GetType(Boolean), GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Function

    ''' <summary>
    ''' Builds coupons from the caller's CouponStartDate instead of today. Unlike
    ''' GetCouponsObjectsOrig, it keeps records whatever today's date is, skips records whose
    ''' StartDate is not before their EndDate, and limits postings only by each record's EndDate.
    ''' CouponStartDate is read as input, and with CouponEndDate it is only widened by the dates
    ''' found, never reset.
    ''' </summary>
    Public Function GetCouponsObjectsForBook(ByVal UnitAccountID As Integer, ByVal TAcctID As Integer, ByVal FYStart As Date, ByVal FYEnd As Date, ByRef CouponStartDate As Date, ByRef CouponEndDate As Date, ByRef arCoupObjects As ArrayList, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(CouponPrinting).GetMethod("GetCouponsObjectsForBook", New Type() {GetType(Integer), GetType(Integer), GetType(Date), GetType(Date), GetType(Date).MakeByRefType(), GetType(Date).MakeByRefType(), GetType(ArrayList).MakeByRefType(), GetType(String).MakeByRefType()}), "AR.Create Coupons", New Object() {UnitAccountID, TAcctID, FYStart, FYEnd, CouponStartDate, CouponEndDate, arCoupObjects, erMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            Try

                Dim ds As New DataSet
                Dim BRDate As Date
                Dim BRBMonth As Date = New Date(CouponStartDate.Year, CouponStartDate.Month, 1)
                Dim BRLast As Date = BRBMonth.AddDays(1)
                Dim BREndDate As Date = BRBMonth.AddMonths(1)
                Dim CouponArray As New ArrayList
                Dim dr As DataRow
                Dim CalcAmount As Decimal
                Dim BillingUnitCount As Integer
                Dim CouponBR As CouponBRItem
                Dim arCoupItems As New ArrayList

                Dim params() As OleDb.OleDbParameter = New ArrayList(New OleDb.OleDbParameter() _
                                                                     {BuildParam.BuildParam(OleDb.OleDbType.Integer, UnitAccountID, "@UnitAccountID", ParameterDirection.Input),
                                                                     BuildParam.BuildParam(OleDb.OleDbType.Integer, TAcctID, "@TAcctID", ParameterDirection.Input)}).ToArray(GetType(OleDb.OleDbParameter))

                If DT.ExecuteSPFill("[LoadNewOwnerCouponData]", params, "BRData", ds, erMsg) = False Then
                    Return False
                End If

                'first find out how many posting items we need in the coupon arraylist
                For Each dr In ds.Tables("BRData").Rows
                    If xNullFunctions.dNull(dr.Item("StartDate"), 0) < xNullFunctions.dNull(dr.Item("EndDate"), 0) Then
                        BRDate = xNullFunctions.dNull(dr.Item("StartDate"), 0)
                        BRBMonth = New Date(BRDate.Year, BRDate.Month, BRDate.Day, 0, 0, 0)
                        ' Steps forward from the record's start, one period at a time, until the
                        ' boundary reaches CouponStartDate. Frequency codes 0 and 1 step by one
                        ' and three months, and SemiAnnual and Annual by six and twelve.
                        Do While BRBMonth < CouponStartDate
                            Select Case xNullFunctions.iNull(dr.Item("Frequency"), 0)
                                Case 0
                                    BRBMonth = BRBMonth.AddMonths(1)
                                Case 1
                                    BRBMonth = BRBMonth.AddMonths(3)
                                Case Enums.StatementFrequencies.SemiAnnual
                                    BRBMonth = BRBMonth.AddMonths(6)
                                Case Enums.StatementFrequencies.Annual
                                    BRBMonth = BRBMonth.AddMonths(12)
                            End Select
                        Loop

                        ' Moves the boundary back one period so generation starts just before
                        ' CouponStartDate. For a monthly record starting on the 10th of January
                        ' with CouponStartDate the 1st of March, the loop stops at the 10th of
                        ' March and this step sets the boundary to the 10th of February.
                        Select Case xNullFunctions.iNull(dr.Item("Frequency"), 0)
                            Case 0
                                BREndDate = BRBMonth.AddMonths(1)
                                BRBMonth = BRBMonth.AddMonths(-1)
                            Case 1
                                BREndDate = BRBMonth.AddMonths(3)
                                BRBMonth = BRBMonth.AddMonths(-3)
                            Case Enums.StatementFrequencies.SemiAnnual
                                BREndDate = BRBMonth.AddMonths(6)
                                BRBMonth = BRBMonth.AddMonths(-6)
                            Case Enums.StatementFrequencies.Annual
                                BREndDate = BRBMonth.AddMonths(12)
                                BRBMonth = BRBMonth.AddMonths(-12)
                        End Select

                        CalcAmount = 0.0

                        Select Case xNullFunctions.iNull(dr.Item("CalcType"), 0)
                            Case SharedObjects.ClientBillingRecord.CalculationTypes.FlatAmount
                                CalcAmount = xNullFunctions.decNull(dr.Item("Amount"), 0)
                            Case SharedObjects.ClientBillingRecord.CalculationTypes.FlatPerUnit
                                'find how many units are on this one
                                BillingUnitCount = 0
                                Dim BRParams As ArrayList = New ArrayList()
                                BRParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, AlmeVo.xNullFunctions.iNull(dr("BillingRecordID"), 0), "@BRID", ParameterDirection.Input))
                                Dim arBRParams() As OleDb.OleDbParameter = Nothing
                                arBRParams = CType(BRParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

                                If Not DT.ExecuteSPScalarInteger("GetTotalBRUnitCount", arBRParams, BillingUnitCount, erMsg) Then _
                                    MsgBox(erMsg, vbExclamation, AlmeVo.Globals.gBrandName)

                                CalcAmount = RoundCurrency(CInt(xNullFunctions.iNull(dr.Item("Rounding"), 0)), xNullFunctions.decNull(dr.Item("Amount")) / IIf(BillingUnitCount = 0, 1, BillingUnitCount))
                            Case SharedObjects.ClientBillingRecord.CalculationTypes.PerSF
                                Dim CalcSFAmt As Decimal = 0
                                Dim BillingUnitCntSF As Integer = 0
                                Dim BRParams As ArrayList = New ArrayList()
                                BRParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, AlmeVo.xNullFunctions.iNull(dr("BillingRecordID"), 0), "@BRID", ParameterDirection.Input))
                                Dim arBRParams() As OleDb.OleDbParameter = Nothing
                                arBRParams = CType(BRParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

                                If Not DT.ExecuteSPScalarInteger("GetTotalBRSFUnitCount", arBRParams, BillingUnitCntSF, erMsg) Then _
                                    MsgBox(erMsg, vbExclamation, AlmeVo.Globals.gBrandName)

                                CalcSFAmt = xNullFunctions.decNull(dr.Item("Amount")) / IIf(BillingUnitCntSF = 0, 1, BillingUnitCntSF)
                                CalcAmount = RoundCurrency(CInt(xNullFunctions.iNull(dr.Item("Rounding"), 0)), CalcSFAmt * xNullFunctions.iNull(dr.Item("BillableSQFT"), 0))
                            Case SharedObjects.ClientBillingRecord.CalculationTypes.PerUnit
                                CalcAmount = RoundCurrency(CInt(xNullFunctions.iNull(dr.Item("Rounding"), 0)), Math.Round(xNullFunctions.decNull(dr.Item("Amount")) * xNullFunctions.decNull(dr.Item("BillingValue")), 2))
                            Case Is > SharedObjects.ClientBillingRecord.CalculationTypes.FlatAmount
                                CalcAmount = RoundCurrency(CInt(xNullFunctions.iNull(dr.Item("Rounding"), 0)), Math.Round(xNullFunctions.decNull(dr.Item("Amount")) * (xNullFunctions.decNull(dr.Item("PercentValue")) / 100), 2))
                        End Select

                        CouponBR = New CouponBRItem(xNullFunctions.iNull(dr.Item("Frequency"), 0), CalcAmount, xNullFunctions.dNull(dr.Item("StartDate"), 0), xNullFunctions.dNull(dr.Item("EndDate"), 0), xNullFunctions.iNull(dr.Item("PostingDay"), 0))
                        CouponArray.Add(CouponBR)
                        ' Seeding with the boundary itself makes the first posting the first
                        ' posting-day date after it; in the example above, with a PostingDay of 1,
                        ' that is the 1st of March.
                        BREndDate = BRBMonth
                        Do While BRBMonth <= CouponBR.EndDate
                            BREndDate = GetNextPostingDate(CouponBR.Frequency, CouponBR.PostingDay, BRBMonth, BREndDate)
                            If BREndDate <= CouponBR.EndDate Then
                                If Not CouponBR.PostingItems.Contains(BREndDate) Then
                                    CouponBR.PostingItems.Add(BREndDate)
                                End If
                            End If
                            BRBMonth = BREndDate
                        Loop
                    End If
                Next

                Dim PostBRDate As Date
                Dim CoupObject As CouponObject

                For Each CouponBR In CouponArray
                    For Each PostBRDate In CouponBR.PostingItems
                        CoupObject = Nothing
                        For Each CoupTmp As CouponObject In arCoupItems
                            If CoupTmp.CouponDate = PostBRDate Then
                                CoupObject = CoupTmp
                                Exit For
                            End If
                        Next

                        'couponObject might already exist if we already set up this coupon date from a previous BR
                        If CoupObject Is Nothing Then
                            CoupObject = New CouponObject
                            CoupObject.CouponDate = PostBRDate
                        End If
                        ' When several records post on one date, the coupon keeps the frequency of
                        ' the last record merged into it.
                        CoupObject.Frequency = CouponBR.Frequency
                        CoupObject.Amount += CouponBR.Amount
                        If Not arCoupItems.Contains(CoupObject) Then
                            arCoupItems.Add(CoupObject)
                        End If
                        If PostBRDate < CouponStartDate Then CouponStartDate = PostBRDate
                        If PostBRDate > CouponEndDate Then CouponEndDate = PostBRDate
                    Next
                Next

                arCoupObjects = arCoupItems

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch faultEx As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(CouponPrinting).GetMethod("GetCouponsObjectsForBook", New Type() {GetType(Integer), GetType(Integer), GetType(Date), GetType(Date), GetType(Date).MakeByRefType(), GetType(Date).MakeByRefType(), GetType(ArrayList).MakeByRefType(), GetType(String).MakeByRefType()}), faultEx)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(CouponPrinting).GetMethod("GetCouponsObjectsForBook", New Type() {GetType(Integer), GetType(Integer), GetType(Date), GetType(Date), GetType(Date).MakeByRefType(), GetType(Date).MakeByRefType(), GetType(ArrayList).MakeByRefType(), GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Function

    ''' <summary>
    ''' Determines if the next posting date should be based on the next one of specified posting day
    ''' </summary>
    ''' <param name="Freq"></param>
    ''' <param name="PostingDay"></param>
    ''' <param name="LastPostDate">this is the reference date for calculating the next postingdate</param>
    ''' <param name="NextPostingDate">This is the date to calculate posting items toward</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetNextPostingDate(ByVal Freq As Integer, ByVal PostingDay As Integer, ByRef LastPostDate As Date, ByVal NextPostingDate As Date) As Date
        Dim LastNextPost As Date
        Dim xLastPostDate As Date
        Dim xDate2 As Date
        ' The anchor stays in LastPostDate's month while the posting day is still ahead; otherwise
        ' it moves to the next month. Days above 28 are capped at the month's length, so 31 in
        ' April gives the 30th. CDate reads the month/day/year text by the current culture, and a
        ' PostingDay of zero gives text it cannot convert.
        If DatePart(DateInterval.Day, LastPostDate) <= xNullFunctions.iNull(PostingDay, 0) Then
            If PostingDay > 28 Then
                Dim xTmpDate As New Date(LastPostDate.Year, LastPostDate.Month, 1)
                xLastPostDate = CDate(LastPostDate.Month & "/" & Math.Min(PostingDay, Date.DaysInMonth(xTmpDate.Year, xTmpDate.Month)) & "/" & LastPostDate.Year)
            Else
                xLastPostDate = CDate(LastPostDate.Month & "/" & xNullFunctions.iNull(PostingDay, 0) & "/" & LastPostDate.Year)
            End If
        Else
            xDate2 = DateAdd(DateInterval.Month, 1, LastPostDate)
            xLastPostDate = CDate(xDate2.Month & "/" & Math.Min(xNullFunctions.iNull(PostingDay, 0), Date.DaysInMonth(xDate2.Year, xDate2.Month)) & "/" & xDate2.Year)
        End If

        ' Stepping back one period lets the loop return the anchor itself when it already lies
        ' after NextPostingDate. Annual and any unrecognised frequency use one year.
        Select Case Freq
            Case Enums.StatementFrequencies.Monthly
                LastNextPost = DateAdd(DateInterval.Month, -1, xLastPostDate)
            Case Enums.StatementFrequencies.Quarterly
                LastNextPost = DateAdd(DateInterval.Month, -3, xLastPostDate)
            Case Enums.StatementFrequencies.SemiAnnual
                LastNextPost = DateAdd(DateInterval.Month, -6, xLastPostDate)
            Case Else
                LastNextPost = DateAdd(DateInterval.Year, -1, xLastPostDate)
        End Select

        ' The >= test makes the result strictly later than NextPostingDate. Each step adds to the
        ' previous result, so a capped day stays capped: a monthly 31st that passes through
        ' February continues on the 28th or 29th.
        Do While NextPostingDate >= LastNextPost
            Select Case Freq
                Case Enums.StatementFrequencies.Monthly
                    LastNextPost = DateAdd(DateInterval.Month, 1, LastNextPost)
                Case Enums.StatementFrequencies.Quarterly
                    LastNextPost = DateAdd(DateInterval.Month, 3, LastNextPost)
                Case Enums.StatementFrequencies.SemiAnnual
                    LastNextPost = DateAdd(DateInterval.Month, 6, LastNextPost)
                Case Else
                    LastNextPost = DateAdd(DateInterval.Year, 1, LastNextPost)
            End Select
        Loop

        Return LastNextPost
    End Function

#End Region

    ''' <summary>
    ''' Builds the scan line, makes sure the cached setting matches the row, and has the setting
    ''' draw the coupon. CoupBMP is assigned only on success; on an exception it stays as passed,
    ''' erMsg holds the message and the function returns False.
    ''' </summary>
    Public Function PrintCoupon(ByRef CoupBMP As Bitmap, ByVal MgmtCoID As String, ByVal ClientCode As String, ByVal LockboxCode As String, ByVal AccountNumber As String, ByVal DisplayName As String, _
                                ByVal LastName As String, ByVal FirstName As String, ByVal LotAddress As String, ByVal MailingAddress As String, _
                                ByVal CouponAmount As String, ByVal CoupDR As DataRow, ByVal DueDate As Date, ByVal LateAmount As Decimal, ByVal LateDate As Date, _
                                ByVal RemitToAddress As String, ByVal PayableTo As String, ByRef iCount As Integer, ByVal scanLineType As Enums.ScanLineTypes, ByVal ClientName As String, ByVal CouponNote As String, ByRef erMsg As String, Optional ByVal supportQrCode As Boolean = False, Optional ByVal qrUrl As String = "") As Boolean

        Try
            Dim OCRLine As String = ""

            OCRLine = SharedObjects.Functions.BuildOCRLine(MgmtCoID, ClientCode, LockboxCode, AccountNumber, LastName, FirstName, DisplayName, CouponAmount, LateAmount, DueDate, LateDate, scanLineType)

            If mCouponSetting Is Nothing Then
                mCouponSetting = New CouponSetting(CoupDR)
            Else
                If mCouponSetting.ID <> xNullFunctions.iNull(CoupDR.Item("CouponSettingID"), 0) Then
                    mCouponSetting = New CouponSetting(CoupDR)
                End If
            End If

            ' CouponAmount arrives as text, and adding the converted LateAmount makes VB read it
            ' as a number, so "150.00" with a late amount of 10 gives a late total of 160.00.
            ' Non-numeric text throws into the Catch. The sequence shown is iCount plus one;
            ' iCount itself is not changed.
            Dim tempCouponBMP As Bitmap = mCouponSetting.GetCouponImage(AccountNumber, FormatCurrency(CouponAmount, 2).ToString, DueDate.ToShortDateString, FormatCurrency(CouponAmount + Convert.ToDouble(LateAmount), 2), LateDate.ToShortDateString, RemitToAddress, LotAddress, MailingAddress, LockboxCode, PayableTo, OCRLine, DisplayName, SharedObjects.Functions.PadValueLeft((iCount + 1).ToString, 4), ClientName, CouponNote, scanLineType, supportQrCode, qrUrl)

            CoupBMP = tempCouponBMP
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function


End Class
