' Builds payment-coupon PDFs for a list of client billing records and sends them to a third-party
' coupon print job. First it loads coupon settings and lockbox codes and lets the user pick units.
' Then it walks each billing record's unused, included rows in account-number order and works out
' one amount per row, including any linked child records. For each billing period in the record's
' date range it renders one coupon bitmap. The bitmaps are grouped into pages, the pages into
' CouponHelper objects kept in the shared mARPDFArrays list, and each helper's pages are then
' written to a letter-size PDF file that is queued for printing. Any failure inside the work
' returns False with erMsg set, and the elapsed time is logged in every case.
Imports AlmeVo
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports CommonClasses
Imports CommonClasses.DataAccessClass
Imports CommonClasses.CommonFunctions
Imports CommonClasses.DateFunctions
Imports DateTime = System.DateTime
Imports Common_Objects
Imports SharedObjects
Imports SharedObjects.Usr
Imports SharedObjects.UtilityFunctions
Imports System.IO
Imports System.Data.SqlClient
Imports System.Reflection
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Runtime.InteropServices
Imports ThirdPartyPrinting
Imports LoggingService

Partial Public Class ClientCouponOutput

    ''' <summary>
    ''' Returns True once every PDF is written and, when a coupon print assignment exists, queued.
    ''' CouponNote is passed to each coupon. couponTotals supplies the divisor for split (CalcType
    ''' -1) records, keyed by billing record ID.
    ''' </summary>
    Private Function BuildCouponsPDF(ByVal arCBR As ArrayList, ByVal MultiUnitPerPage As Boolean, ByVal CouponNote As String, ByRef erMsg As String, ByVal couponTotals As Dictionary(Of Integer, Integer)) As Boolean
        ' Logs the entry together with every argument. The matching timing entry is written in the
        ' Finally block at the end.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {arCBR, MultiUnitPerPage, CouponNote, erMsg, couponTotals}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Try
                Dim masterPayer As String = ""
                Dim masterRemit As String = ""
                Dim MasterRow As DataRow = Nothing
                Dim CouponSetting As CouponSetting = Nothing
                Dim CouponsPerPage As Integer = 0
                Dim bmp As Bitmap = Nothing
                Dim couponYLoc As Integer = 0
                Dim couponXLoc As Integer = 0

                Dim cp As New CouponPrinting
                Dim ds As New DataSet
                ' Both lookups fill the same DataSet. "CS" holds the coupon settings, searched per
                ' account below. "VPC" holds posting codes, searched per group and T-account for
                ' the lockbox code. A failed fill returns False with erMsg already set.
                If Not DT.ExecuteSPFill("[LoadCouponSettings]", "CS", ds, erMsg) Then Return False
                If Not DT.ExecuteSPFill("[GetValidationPostingCodesWithGroupAndTAcct]", "VPC", ds, erMsg) Then Return False

                Dim totalSQFT As Integer = 0
                Dim monthlyPerSqFtAmt As Decimal = 0
                Dim ControlCount As Integer = 0
                Dim arctrlcount As Integer = 0

                ' Collects the distinct IDs of every record and each of its child records, so the
                ' unit selector can list every unit that could get a coupon.
                Dim arBillingRecordIDs As New ArrayList
                For Each cbr As ClientBillingRecord In arCBR
                    If Not arBillingRecordIDs.Contains(cbr.BillingRecordID) Then arBillingRecordIDs.Add(cbr.BillingRecordID)
                    For Each childRecID As Integer In cbr.BillingRecordIDs
                        If Not arBillingRecordIDs.Contains(childRecID) Then arBillingRecordIDs.Add(childRecID)
                    Next
                Next
                Dim frmUS As New frmUnitSelector(mDS, arBillingRecordIDs, mIncludeACH)
                ' Cancelling the dialog ends the run with "Operation Canceled". On OK, mDS is
                ' replaced by the dialog's result, which holds the ACH table read later.
                If frmUS.ShowDialog <> System.Windows.Forms.DialogResult.OK Then
                    erMsg = "Operation Canceled"
                    Return False
                Else
                    mDS = frmUS.ResultDataset
                End If
                Dim doc As iTextSharp.text.Document = Nothing
                Dim writer As PdfWriter = Nothing
                doc = New iTextSharp.text.Document(PageSize.LETTER)
                Dim arImages As New ArrayList

                ' The list is only created here when it is missing. New helpers are appended to
                ' it, and it drives the PDF-writing phase after the main loop.
                If mARPDFArrays Is Nothing Then
                    mARPDFArrays = New ArrayList
                End If
                ' Loop through each billingRecord
                ' Create an array list of Array lists
                ' Each array list of array lists will be on a separate PDF, one per account number 
                Dim billingRecordsByID = GetBillingRecordsIndexed(arCBR)
                For Each cbr As ClientBillingRecord In arCBR
                    ' For a square-foot record the rate is the record amount divided by the
                    ' client's total billable square feet. For example, 1000 over 5000 sq ft gives
                    ' 0.2, so a 1200 sq ft unit owes 240.
                    If cbr.CalcType = -2 Then
                        Dim params As OleDb.OleDbParameter() = {BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0),
                                                                BuildParam.BuildParam(OleDb.OleDbType.Integer, cbr.BillingRecordID, "@BillingRecordID", ParameterDirection.Input, 0)}
                        If Not DT.ExecuteSPScalarInteger("[GetTotalSQFootage]", params, totalSQFT, erMsg) Then Return False
                        ' A zero total gives a rate of 0, so each coupon's square-foot amount is 0.
                        If totalSQFT <> 0 Then monthlyPerSqFtAmt = cbr.Amount / totalSQFT Else monthlyPerSqFtAmt = 0
                    End If

                    ' For a split record, the divisor is the number of coupons that share the
                    ' amount. The Dictionary indexer throws when the ID is missing, and the outer
                    ' handler turns that into a False result.
                    If cbr.CalcType = -1 Then
                        ControlCount = couponTotals(iNull(cbr.BillingRecordID, 0, True))
                    End If


                    ' These counters and the helper are reset for each billing record. Page state
                    ' held in arImages and CouponsPerPage carries across records.
                    Dim TenantID As Integer = 0
                    Dim CouponSetID As Integer = 0
                    Dim couponPages As Integer = 0
                    Dim couponCount As Integer = 0
                    Dim HelperObject As New ThirdPartyPrinting.CouponHelper
                    Dim HasLoopChangedUnderTenant As Boolean = False

                    ' Takes only rows not yet marked Used that have an Include value, ordered by
                    ' account number. Rows marked Used by earlier records or child passes are
                    ' skipped.
                    For Each couponReadyRow As DataRow In
                            billingRecordsByID(iNull(cbr.BillingRecordID, 1, True)).
                                Where(Function(row) row("Used") Is DBNull.Value AndAlso Not (row("Include") Is DBNull.Value)).
                                OrderBy(Function(row) row("AccountNumber"))
                        HasLoopChangedUnderTenant = False
                        Dim arCouponRecords As New ArrayList
                        ' Check if the next row is a new account number and the new account has an override
                        If Not (iNull(couponReadyRow("CouponSettingID"), 0, True) = CouponSetID) Then
                            CouponSetID = iNull(couponReadyRow("CouponSettingID"), 0, True)
                            Dim resultRows As DataRow() = ds.Tables("CS").Select("CouponSettingID = " & iNull(CouponSetID, 1, True))
                            For Each row As DataRow In resultRows
                                MasterRow = row
                                Exit For
                            Next
                            If MasterRow Is Nothing Then
                                resultRows = ds.Tables("CS").Select("IsDefault = " & bNull(True, 1, True))
                                For Each row As DataRow In resultRows
                                    MasterRow = row
                                    Exit For
                                Next
                            End If


                            CouponSetting = New CouponSetting(MasterRow, True)
                        End If

                        ' In multi-unit mode a change of unit only sets the flag. That flag ends
                        ' the current page after the next coupon is placed, rather than starting a
                        ' new helper.
                        If MultiUnitPerPage Then
                            If Not (TenantID = iNull(couponReadyRow("UnitAccountID"), 0, True)) Then
                                TenantID = iNull(couponReadyRow("UnitAccountID"), 0, True)
                                HasLoopChangedUnderTenant = True
                            End If
                        Else
                            ' In single-unit mode a change of unit closes out any pending page.
                            ' The helper is finished and stored, and a new helper is started for
                            ' the new row's client, account and address, so each unit's coupons go
                            ' to separate files.
                            If Not (TenantID = iNull(couponReadyRow("UnitAccountID"), 0, True)) Then
                                If (Not arImages Is Nothing AndAlso arImages.Count > 0) Then
                                    If arImages.Count > 0 Then
                                        arCouponRecords.Add(arImages)
                                        arImages = New ArrayList
                                        HelperObject.PDFItems.Add(arCouponRecords)
                                        mARPDFArrays.Add(HelperObject)
                                        arCouponRecords = New ArrayList
                                        Dim addy As Address = GetRecipientAddress(couponReadyRow)
                                        HelperObject = New ThirdPartyPrinting.CouponHelper(iNull(couponReadyRow("ClientID"), 0, True), sNull(couponReadyRow("AccountNumber"), 0, True), addy)
                                    End If
                                    couponPages += 1
                                    CouponsPerPage = 0
                                    couponCount = 0
                                End If
                                TenantID = iNull(couponReadyRow("UnitAccountID"), 0, True)
                                ' Covers the first unit, when no pending images forced a new
                                ' helper, so the helper still gets this row's account number and
                                ' address.
                                If HelperObject.AccountNumber = "" Then
                                    Dim helperAddress As Address = GetRecipientAddress(couponReadyRow)
                                    HelperObject = New ThirdPartyPrinting.CouponHelper(iNull(couponReadyRow("ClientID"), 0, True), sNull(couponReadyRow("AccountNumber"), 0, True), helperAddress)
                                End If
                            End If
                        End If


                        'replacing unit selector list
                        Dim ACHindex As Integer = 0
                        ' When ACH units are excluded, a unit with an ACH row, or with a matching
                        ' CynoVia scheduled payment, gets ACHindex 1 and no coupons.
                        If Not mIncludeACH Then
                            ' With ACH units excluded, the row is skipped when its unit has any
                            ' ACH row or matches a scheduled electronic payment. ACHindex becomes
                            ' a count or 1, and any value other than 0 means no coupons.
                            ACHindex = mDS.Tables("ACH").Select("UnitAccountID = " & iNull(couponReadyRow("UnitAccountID"), 0, True)).Length
                            If ACHindex = 0 Then
                                ACHindex = IIf(MatchWithCynoViaAccountNumbers(sNull(couponReadyRow("AccountNumber"), 0, True), cbr.TAcctID, cbr.IsDefaultTAcctID, mCynoViaScheduledPayments), 1, 0)
                            End If
                        End If
                        ' The row is marked before the ACH check, so an excluded unit is still
                        ' consumed and cannot be picked up again by a later record.
                        couponReadyRow("Used") = "X"
                        If ACHindex = 0 Then
                            masterPayer = sNull(couponReadyRow("LegalName"), 0, True)
                            masterRemit = sNull(couponReadyRow("LegalName"), 0, True) & vbCrLf & sNull(couponReadyRow("RemitAddress1"), 0, True) & vbCrLf & IIf(sNull(couponReadyRow("RemitAddress2"), 0, True) = "", "", sNull(couponReadyRow("RemitAddress2"), 0, True) & vbCrLf) & sNull(couponReadyRow("RemitCity"), 0, True) & ", " & sNull(couponReadyRow("RemitState"), 0, True) & "  " & sNull(couponReadyRow("RemitZip"), 0, True)

                            Dim couponY As Integer = 0
                            Dim AmountDue As Decimal = 0
                            ' Amount per coupon by calculation type. 0 is the fixed amount. -1 is
                            ' split evenly, for example 900 over 3 gives 300. -2 is the
                            ' per-square-foot rate times the row's footage. -3 is the amount times
                            ' the row's BillingValue. A positive type takes PercentValue percent,
                            ' for example 25% of 1000 gives 250. Other values leave 0.
                            If cbr.CalcType = 0 Then
                                AmountDue = RoundCurrency(cbr.Rounding, Math.Round(cbr.Amount, 2))
                            ElseIf cbr.CalcType = -1 Then
                                ' A zero control count divides by 1, so the whole amount lands on
                                ' this coupon instead of raising a divide error.
                                AmountDue = RoundCurrency(cbr.Rounding, cbr.Amount / IIf(ControlCount = 0, 1, ControlCount))
                            ElseIf cbr.CalcType = -2 Then
                                AmountDue = RoundCurrency(cbr.Rounding, monthlyPerSqFtAmt * iNull(couponReadyRow("BillableSQFT"), 0, True))

                            ElseIf cbr.CalcType = -3 Then
                                AmountDue = RoundCurrency(cbr.Rounding, cbr.Amount * decNull(couponReadyRow("BillingValue"), 0, True))
                            ElseIf cbr.CalcType > 0 Then
                                AmountDue = RoundCurrency(cbr.Rounding, Math.Round(cbr.Amount * (decNull(couponReadyRow("PercentValue"), 0, True) / 100), 2))
                            End If

                            ' Adds linked child records onto the same coupon. Only records listed
                            ' in this record's BillingRecordIDs count, and only their rows for the
                            ' same account and client.
                            For ii As Integer = arctrlcount To arCBR.Count - 1
                                Dim cbr1 As ClientBillingRecord = arCBR.Item(ii)
                                If Not (cbr.BillingRecordIDs.Contains(cbr1.BillingRecordID)) Then
                                    Continue For
                                End If
                                Dim Amount As Decimal = 0
                                Dim persqftAmount As Decimal = 0
                                Dim amount1count As Integer = 0

                                If cbr1.CalcType = -2 Then
                                    ' Child square-foot records get their own rate from the
                                    ' child's rows. The split count is still read under the parent
                                    ' record's ID.
                                    persqftAmount = GeneratePerSFAmount(cbr1, billingRecordsByID)
                                End If

                                If cbr1.CalcType = -1 Then
                                    amount1count = couponTotals(iNull(cbr.BillingRecordID, 0, True))
                                End If

                                ' This filter selects child rows whose Used and Include are both
                                ' set, unlike the parent loop, which takes rows whose Used is
                                ' empty.
                                For Each childCouponReadyRow As DataRow In billingRecordsByID(iNull(cbr1.BillingRecordID, 1, True)).Where(Function(row) Not (row("Used") Is DBNull.Value OrElse row("Include") Is DBNull.Value) AndAlso row("AccountNumber") = couponReadyRow("AccountNumber") AndAlso row("ClientID") = couponReadyRow("ClientID")).OrderBy(Function(row) row("AccountNumber"))
                                    ' Child amounts follow the parent's rules, except that fixed
                                    ' amounts are not rounded. Square-foot and billing-value
                                    ' amounts use the parent row's figures, while percentages use
                                    ' the child row's PercentValue.
                                    If cbr1.CalcType = 0 Then
                                        Amount = cbr1.Amount
                                    ElseIf cbr1.CalcType = -1 Then
                                        Amount = RoundCurrency(cbr1.Rounding, cbr1.Amount / IIf(amount1count = 0, 1, amount1count))
                                    ElseIf cbr1.CalcType = -2 Then
                                        Amount = RoundCurrency(cbr1.Rounding, persqftAmount * iNull(couponReadyRow("BillableSQFT"), 0, True))
                                    ElseIf cbr1.CalcType = -3 Then
                                        Amount = RoundCurrency(cbr1.Rounding, cbr1.Amount * decNull(couponReadyRow("BillingValue"), 0, True))
                                    ElseIf cbr1.CalcType > 0 Then
                                        Amount = RoundCurrency(cbr1.Rounding, Math.Round(cbr1.Amount * (decNull(childCouponReadyRow("PercentValue"), 0, True) / 100), 2))
                                    End If
                                    childCouponReadyRow("Used") = "X"
                                    ' Each matching child row adds to the one total, so every
                                    ' coupon printed for this row below carries the same combined
                                    ' amount.
                                    AmountDue += Amount
                                Next
                            Next

                            Dim couponDate As DateTime = cbr.StartDate

                            ' Steps from StartDate through EndDate inclusive. For example, 1 Jan
                            ' to 31 Mar gives 1 Jan, 1 Feb and 1 Mar when monthly, and only 1 Jan
                            ' when quarterly.
                            Do While couponDate < cbr.EndDate.AddDays(1)
                                Dim accountNumber As String = GetAccountNumber(cbr.ClientID, bNull(couponReadyRow("RemoveTAcctExtension"), 0, True), sNull(couponReadyRow("AccountNumber"), 0, True), cbr.TAcctID)
                                Dim RecipientAddress As String = ""
                                Dim PayerAddress As String = ""
                                RecipientAddress = IIf(sNull(couponReadyRow("InCareOf"), 0, True) = "", "", sNull(couponReadyRow("InCareOf"), 0, True) & vbCrLf) & sNull(couponReadyRow("Address1"), 0, True) & IIf(sNull(couponReadyRow("UnitNumber"), 0, True) = "", "", " # " & sNull(couponReadyRow("UnitNumber"), 0, True)) & vbCrLf & IIf(sNull(couponReadyRow("Address2"), 0, True) = "", "", sNull(couponReadyRow("Address2"), 0, True) & vbCrLf) & sNull(couponReadyRow("City"), 0, True) & IIf(sNull(couponReadyRow("City"), 0, True) = "", "", ", ") & sNull(couponReadyRow("State"), 0, True) & " " & sNull(couponReadyRow("ZipCode"), 0, True)
                                PayerAddress = sNull(couponReadyRow("UnitAddress1"), 0, True) & IIf(sNull(couponReadyRow("UnitUnitNumber"), 0, True) = "", "", " # " & sNull(couponReadyRow("UnitUnitNumber"), 0, True)) & vbCrLf & IIf(sNull(couponReadyRow("UnitAddress2"), 0, True) = "", "", sNull(couponReadyRow("UnitAddress2"), 0, True) & vbCrLf) & sNull(couponReadyRow("UnitCity"), 0, True) & IIf(sNull(couponReadyRow("UnitCity"), 0, True) = "", "", ", ") & sNull(couponReadyRow("UnitState"), 0, True) & " " & sNull(couponReadyRow("UnitZipCode"), 0, True)

                                Dim lateDays As Integer = CInt(iNull(couponReadyRow("StatementLateDays"), 0, True))
                                Dim lateFeeAmt As Decimal = decNull(couponReadyRow("StatementLateFee"), 0, True)
                                Dim latePercent As Decimal = decNull(couponReadyRow("LateFeePercentage"), 0, True)
                                ' A zero late-day setting on the row means all three late-fee
                                ' values come from the management-company defaults. A row-level
                                ' fee is never mixed with default days.
                                If lateDays = 0 Then
                                    lateDays = gMgmtCo.DefaultStatementLateDay
                                    lateFeeAmt = gMgmtCo.DefaultStatementFixedLateFee
                                    latePercent = gMgmtCo.DefaultStatementPercentageLateFee
                                End If
                                ' A positive percentage replaces the fixed fee. For example, 5% of
                                ' 500.00 gives 25.00.
                                If (latePercent > 0) Then
                                    lateFeeAmt = Math.Round(AmountDue * (latePercent / 100), 2)
                                End If

                                ' Forces at least day 1, so a zero or negative setting still
                                ' yields a valid date.
                                lateDays = Math.Max(1, lateDays)

                                Dim LateDate As DateTime
                                ' Day 31 means the last day of the coupon's month. A larger value
                                ' counts whole 30-day months ahead and uses the remainder as the
                                ' day. For example, 45 on a 1 Jan coupon gives 15 Feb, and 60
                                ' gives day 1 two months on, because remainder 0 is raised to 1.
                                If lateDays > 30 Then
                                    If lateDays = 31 Then
                                        LateDate = New DateTime(couponDate.Year, couponDate.Month, DateTime.DaysInMonth(couponDate.Year, couponDate.Month))
                                    Else
                                        Dim numDaysInmonth = lateDays Mod 30
                                        Dim monthsAdded = CInt(Math.Floor(lateDays / 30))
                                        If DateTime.DaysInMonth(couponDate.AddMonths(monthsAdded).Year, couponDate.AddMonths(monthsAdded).Month) < numDaysInmonth Then
                                            LateDate = New DateTime(couponDate.AddMonths(monthsAdded).Year, couponDate.AddMonths(monthsAdded).Month, DateTime.DaysInMonth(couponDate.AddMonths(monthsAdded).Year, couponDate.AddMonths(monthsAdded).Month))
                                        Else
                                            LateDate = New DateTime(couponDate.AddMonths(monthsAdded).Year, couponDate.AddMonths(monthsAdded).Month, Math.Max(numDaysInmonth, 1))
                                        End If
                                    End If
                                Else
                                    ' Days up to 30 fall in the coupon's own month, clamped to its
                                    ' length. For example, 30 on a February coupon gives 28 or 29
                                    ' Feb.
                                    If DateTime.DaysInMonth(couponDate.Year, couponDate.Month) < lateDays Then
                                        LateDate = New DateTime(couponDate.Year, couponDate.Month, DateTime.DaysInMonth(couponDate.Year, couponDate.Month))
                                    Else
                                        LateDate = New DateTime(couponDate.Year, couponDate.Month, Math.Max(lateDays, 1))
                                    End If
                                End If

                                Dim LockboxCode As String = ""
                                ' If several rows match, the last one's lockbox code wins. No
                                ' match leaves the code empty.
                                Dim resultRows As DataRow() = ds.Tables("VPC").Select("GroupID = " & iNull(couponReadyRow("GroupID"), 0, True) & " AND TacctID = " & iNull(cbr.TAcctID, 1, True))
                                For Each valRow As DataRow In resultRows
                                    LockboxCode = sNull(valRow("LockboxCode"), 0, True)
                                Next
                                ' arImages is set to Nothing nowhere in this method; this guard
                                ' keeps the Add below from failing if it ever is.
                                If arImages Is Nothing Then
                                    arImages = New ArrayList
                                End If


                                'Coupons should only be printed when the AsOfDate is within the start and end date of the statement.
                                If (mPartial AndAlso (couponDate >= mPartialStartDate AndAlso couponDate <= mPartialEndDate)) OrElse
                                        (Not mPartial) Then

                                    ' Renders one coupon into bmp from the row, the setting row
                                    ' and the computed amount, late fee and late date. A failure
                                    ' aborts the whole run with erMsg from the printer.
                                    If Not cp.PrintCoupon(bmp, sNull(couponReadyRow("MgmtCoID"), 0, True), sNull(couponReadyRow("ClientCode"), 0, True), LockboxCode, accountNumber, sNull(couponReadyRow("DisplayName"), 0, True), sNull(couponReadyRow("LastName1"), 0, True), sNull(couponReadyRow("FirstName1"), 0, True), RecipientAddress, PayerAddress, AmountDue, MasterRow, couponDate, lateFeeAmt, LateDate, masterRemit, masterPayer, couponCount, iNull(couponReadyRow("ScanLineType"), 0, True), sNull(couponReadyRow("ClientLegalName"), 0, True), CouponNote, erMsg, False, "") Then Return False

                                    Dim couponWidth As Integer = -3
                                    Dim rectHelper As System.Drawing.RectangleF

                                    ' The Y position counts down from the top of the letter page,
                                    ' whose origin is bottom-left. For four per page the quarter
                                    ' height is 198, so slots 0 to 3 land at 594, 396, 198 and 0.
                                    ' For three per page slots 0 to 2 land at 528, 264 and 0.
                                    Select Case CouponSetting.CouponDimensions
                                        Case CouponSizes.xTwoAcross
                                            couponWidth = 176
                                            couponY = CInt((doc.PageSize.Height * 0.25) * (4 - CouponsPerPage) - doc.PageSize.Height * 0.25)
                                            rectHelper = New System.Drawing.Rectangle(0, 0, 619, CInt((doc.PageSize.Height * 0.25)))
                                        Case CouponSizes.xThreeAcross
                                            couponWidth = CInt(0)
                                            couponY = CInt((doc.PageSize.Height * (1 / 3)) * (3 - CouponsPerPage) - doc.PageSize.Height * (1 / 3))
                                            rectHelper = New System.Drawing.Rectangle(0, 0, CInt((doc.PageSize.Width)), CInt((doc.PageSize.Height * (1 / 3))))
                                        Case CouponSizes.xFourAcross
                                            couponWidth = CInt(0)
                                            couponY = CInt((doc.PageSize.Height * 0.25) * (4 - CouponsPerPage) - doc.PageSize.Height * 0.25)
                                            rectHelper = New System.Drawing.Rectangle(0, 0, CInt((doc.PageSize.Width)), CInt(doc.PageSize.Height * 0.25))
                                    End Select
                                    'Slight adjustment for Group Settings Per Coupon Per Page
                                    couponWidth = CInt(couponWidth + couponXLoc * 1.25)
                                    ' couponXLoc and couponYLoc shift every coupon by 1.25 times
                                    ' their value. Both stay 0 in this method, so positions are
                                    ' unchanged here.
                                    couponY = CInt(couponY - couponYLoc * 1.25)

                                    rectHelper.X = CSng(couponWidth)
                                    rectHelper.Y = CSng(couponY)

                                    ' The stored X and Y become LocX and LocY when the image is
                                    ' placed in the PDF.
                                    Dim prtObj As New PrintOutObject(bmp, couponWidth, couponY, rectHelper)
                                    arImages.Add(prtObj)

                                    couponCount += 1

                                    CouponsPerPage += 1
                                    ' A page holds four coupons in two-across and four-across
                                    ' layouts and three in three-across. Filling a page sets the
                                    ' flag so the page is closed just below.
                                    If CouponSetting.CouponDimensions = CouponSizes.xTwoAcross OrElse CouponSetting.CouponDimensions = CouponSizes.xFourAcross Then
                                        If CouponsPerPage >= 4 Then
                                            HasLoopChangedUnderTenant = True
                                        End If
                                    End If
                                    If CouponSetting.CouponDimensions = CouponSizes.xThreeAcross AndAlso CouponsPerPage = 3 Then
                                        HasLoopChangedUnderTenant = True
                                    End If

                                    ' Closing a page moves its images into the helper's page list
                                    ' and resets the slot counter. The helper itself stays open
                                    ' until the unit changes or the schedule ends.
                                    If HasLoopChangedUnderTenant Then
                                        HasLoopChangedUnderTenant = False
                                        If arImages.Count > 0 Then
                                            arCouponRecords.Add(arImages)
                                            arImages = New ArrayList
                                        End If
                                        couponPages += 1
                                        CouponsPerPage = 0
                                    End If
                                End If

                                ' Any other frequency value leaves couponDate unchanged.
                                Select Case cbr.Frequency
                                    Case Frequencies.Monthly
                                        couponDate = couponDate.AddMonths(1)
                                    Case Frequencies.Quarterly
                                        couponDate = couponDate.AddMonths(3)
                                    Case Frequencies.SemiAnnually
                                        couponDate = couponDate.AddMonths(6)
                                    Case Frequencies.Annually
                                        couponDate = couponDate.AddMonths(12)
                                End Select

                                ' Once the schedule is past EndDate, any pending page is flushed
                                ' and the helper is finished. A new helper is made from the same
                                ' row, and a later unit replaces it when the unit changes.
                                If Not HasLoopChangedUnderTenant Then
                                    If couponDate >= cbr.EndDate.AddDays(1) Then
                                        If arImages.Count > 0 Then
                                            arCouponRecords.Add(arImages)
                                            arImages = New ArrayList
                                            HelperObject.PDFItems.Add(arCouponRecords)
                                            mARPDFArrays.Add(HelperObject)
                                            arCouponRecords = New ArrayList
                                            Dim addy As Address = GetRecipientAddress(couponReadyRow)
                                            HelperObject = New ThirdPartyPrinting.CouponHelper(iNull(couponReadyRow("ClientID"), 0, True), sNull(couponReadyRow("AccountNumber"), 0, True), addy)
                                        End If
                                        couponPages += 1
                                        CouponsPerPage = 0
                                        couponCount = 0
                                    End If
                                End If
                            Loop

                        End If
                    Next
                Next
                ''------------- NEW ----------------------------
                'Time to make the PDFs!
                Dim pdfCount As Integer = 0
                ' pageCount and objectCount only count pages and images. pdfCount counts coupons
                ' whose image could not be added.
                Dim pageCount As Integer = 0
                Dim objectCount As Integer = 0
                Dim filenameArray As New ArrayList
                ' Each entry in a helper's PDFItems becomes one letter PDF, and each page list
                ' inside it becomes one page.
                If mARPDFArrays IsNot Nothing AndAlso mARPDFArrays.Count > 0 Then
                    For Each HelperObject As ThirdPartyPrinting.CouponHelper In mARPDFArrays
                        For Each arSubRecords As Object In HelperObject.PDFItems
                            Using stream As New MemoryStream()
                                ' A fresh document and writer over an in-memory stream are made
                                ' per PDF. Zero margins let the absolute image positions start at
                                ' the page edge.
                                doc = New iTextSharp.text.Document(PageSize.LETTER)
                                writer = PdfWriter.GetInstance(doc, stream)
                                doc.Open()
                                Dim cb As PdfContentByte = writer.DirectContent
                                doc.SetMargins(0, 0, 0, 0)
                                For Each arCouponRecord As ArrayList In arSubRecords
                                    pageCount += 1
                                    doc.NewPage()
                                    objectCount = 0
                                    For Each couponObj As PrintOutObject In arCouponRecord
                                        objectCount += 1
                                        cb.BeginText()
                                        'base on img object set bmp so if there is image printout
                                        Dim couponBmp = couponObj.BMP
                                        Try
                                            Using ms As New MemoryStream
                                                ' The bitmap is copied to BMP bytes and disposed
                                                ' immediately, so each coupon's drawing memory is
                                                ' released as the page is built.
                                                couponBmp.Save(ms, System.Drawing.Imaging.ImageFormat.Bmp)
                                                Dim myImage As Byte() = ms.ToArray()
                                                couponBmp.Dispose()
                                                couponBmp = Nothing
                                                Dim img As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(myImage)
                                                ' Scales the bitmap to 24 percent before placing it
                                                ' at the stored coordinates.
                                                img.ScalePercent(24)

                                                img.SetAbsolutePosition(couponObj.LocX, couponObj.LocY)
                                                cb.AddImage(img)
                                            End Using
                                        Catch ex As Exception
                                            pdfCount += 1
                                        End Try
                                        cb.EndText()
                                    Next
                                Next
                                ' The document is closed before the stream is read, so the
                                ' finished PDF content is in the bytes that get saved.
                                doc.Close()
                                Dim pdfBytes As Byte() = stream.ToArray()
                                writer.Close()
                                ' The name joins the account number and a timestamp down to
                                ' milliseconds with a 12-hour hour field. It is written under the
                                ' user's application-data Statements folder.
                                Dim filename As String = String.Concat("Coupons_", HelperObject.AccountNumber, "_", DateTime.Now.ToString("MMddyyyyhhmmssfff"), ".pdf")
                                Dim fullpath As String = String.Concat(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "\Caliber\Statements\", filename)
                                File.WriteAllBytes(fullpath, pdfBytes)
                                ' The path is stored on the helper. If a helper has several PDF
                                ' items, it keeps the last one written.
                                HelperObject.Filename = fullpath
                            End Using
                        Next
                    Next
                    'Print My Coupons!
                    Dim ClientFiles As New List(Of ClientFile)()
                    ' Only helpers that received a file are sent. Each becomes a ClientFile with
                    ' its client, path, recipient address and account number.
                    For Each ArrayItem As CouponHelper In mARPDFArrays
                        If ArrayItem.Filename <> "" Then
                            Dim NewClientFile As New ClientFile(ArrayItem.ClientID, ArrayItem.Filename, ArrayItem.RecipientAddress, ArrayItem.AccountNumber, Nothing)
                            ClientFiles.Add(NewClientFile)
                        End If
                    Next
                    If ClientFiles.Count > 0 Then
                        ' Printing happens only when a coupon print assignment exists. Without one
                        ' the PDFs stay on disk and the method still returns True.
                        Dim mAsgn As Assignment = (New ThirdPartyPrinting.Functions).GetAssignmentFromJobType(Assignment.PrintJobTypes.Coupons)
                        If Not mAsgn Is Nothing Then
                            If Not New PrintJob().PrintThis(Assignment.PrintJobTypes.Coupons, ClientFiles, False, mAsgn.ProviderOptions, gUsr, "", erMsg) Then Return False
                        End If
                    End If
                End If
                ''------------ END NEW -----------------------
            Catch ex As Exception
                ' Any failure inside the work, including a missing couponTotals key, comes back as
                ' False with the full exception text in erMsg rather than as a thrown error.
                erMsg = ex.ToString()
                Return False
            End Try
            Return True
        Catch ex As Exception
            ' Exceptions that escape the inner handler are logged as faults and rethrown
            ' unchanged.
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Runs on every exit, including the early returns, so each call logs its elapsed
            ' milliseconds under the same label used at entry.
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Function

End Class
