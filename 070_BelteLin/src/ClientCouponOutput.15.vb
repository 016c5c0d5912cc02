' Prints client billing coupons on a local printer, turning billing records into one coupon per
' eligible unit account and due date and laying several coupons on each page. BuildCouponsInHouse
' first loads coupon, printer and posting-code settings. It then lets the user narrow the units
' and choose a printer. Finally it walks each ClientBillingRecord, that record's matching data
' rows and the record's date range. Each coupon image is queued in the shared mARPrintOuts list
' with its page position, and a PrintDocument wired to doc_PrintPage and doc_QueryPageSettings is
' printed when a page fills, when a unit changes (unless several units share a page) and when a
' billing record ends. Rows are flagged in their Used column as they are billed, and every row
' loop skips flagged rows, so a row is billed at most once per run.
Imports System.Drawing.Printing
Imports BelteLin.ClientCouponOutput
Imports EO.Pdf
Imports System.Runtime.InteropServices
Imports System.Web.Services.Description
Imports SharedObjects
Imports System.Configuration.ConfigurationSettings
Imports System.Runtime.CompilerServices
Imports Common_Objects

Partial Public Class ClientCouponOutput

#Region "In House"

    ''' <summary>
    ''' Returns True once every billing record has been processed. It returns False with erMsg set
    ''' when a query fails, either dialog is cancelled, a coupon fails to render or any exception
    ''' occurs. couponTotals must hold an entry for each PercentOfTotalGrouping record ID, because
    ''' the lookup has no fallback and a missing key ends the run through the Catch. mDS is replaced
    ''' by the unit selector's result, so the later ACH and CD lookups read the user's filtered set.
    ''' </summary>
    Private Function BuildCouponsInHouse(ByVal arCBR As ArrayList, ByVal pd1 As PrintDialog, ByVal MultiUnitPerPage As Boolean, ByVal CouponNote As String, ByRef erMsg As String, ByVal couponTotals As Dictionary(Of Integer, Integer)) As Boolean
        'multiunitperpage will only be true if grouping by unit (see calling function)
        Try
            Dim qryStr As String = ""
            Dim accountName As String = ""
            Dim accountAddress As String = ""
            Dim DSp As New DataSet
            qryStr = "EXEC LoadCouponSettings"
            ' The three result sets go into DSp as CS, PrinterSettings and VPC, the table names
            ' the coupon-setting, printer-offset and lockbox lookups below select from.
            If Not Common_Objects.Globals.DT.SelectFill(qryStr, "CS", DSp, erMsg) Then Return False

            ' cs is the coupon-setting row handed to PrintCoupon; it is kept across rows and only
            ' looked up again when a row's CouponSettingID differs from the previous row's.
            Dim cs As DataRow = Nothing

            qryStr = "EXEC [GetAllPrinterSettings]"
            If Not Common_Objects.Globals.DT.SelectFill(qryStr, "PrinterSettings", DSp, erMsg) Then
                Return False
            End If

            qryStr = "EXEC GetValidationPostingCodesWithGroupAndTAcct"
            If Not Common_Objects.Globals.DT.SelectFill(qryStr, "VPC", DSp, erMsg) Then Return False

            ' cpnSetting wraps cs and supplies CouponDimensions, which decides where each coupon
            ' sits and how many fit on a page.
            Dim cpnSetting As CouponSetting = Nothing
            ' unitGroupCounter counts coupons queued for the current unit since the unit last
            ' changed and is passed to PrintCoupon.
            Dim unitGroupCounter As Integer = 0
            Dim tImg As Bitmap = Nothing

            'CFootners Tweaker
            Dim AdjUpDown As Integer = 0
            Dim AdjRightLeft As Integer = 0


            Dim cp As New CouponPrinting

            Dim perSfAmount As Decimal = 0.00
            Dim totalNumCoupons As Integer = 0
            ' totalNumBillingRecords is bumped once per finished billing record, so it equals the
            ' index of the current record in arCBR and marks where the add-on scan starts.
            Dim totalNumBillingRecords As Integer = 0
            'define coll of unique billing records
            Dim uniqueBillingRecordIds As New ArrayList
            ' Collects each distinct billing record ID, including linked IDs in BillingRecordIDs,
            ' so the unit selector covers every record a main charge or add-on can bill. Records 5
            ' (linked 7 and 8) and 7 give 5, 7, 8.
            For Each cbr As ClientBillingRecord In arCBR
                If Not uniqueBillingRecordIds.Contains(cbr.BillingRecordID) Then
                    uniqueBillingRecordIds.Add(cbr.BillingRecordID)
                End If
                For Each rid As Integer In cbr.BillingRecordIDs
                    If Not uniqueBillingRecordIds.Contains(rid) Then
                        uniqueBillingRecordIds.Add(rid)
                    End If
                Next
            Next
            ' Only OK continues; any other result cancels the run before the printer dialog is
            ' shown.
            Dim fUnitSelector As New Common_Objects.frmUnitSelector(mDS, uniqueBillingRecordIds, mIncludeACH)
            If fUnitSelector.ShowDialog <> Windows.Forms.DialogResult.OK Then
                erMsg = "Operation Canceled"
                Return False
            Else
                mDS = fUnitSelector.ResultDataset
            End If


            If pd1.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then
                erMsg = "Operation Canceled"
                Return False
            End If

            ' Zero margins let coupon positions be measured from the page edge; the handlers do
            ' the page sizing and drawing of the queued printouts when Print is called.
            Dim doc As New System.Drawing.Printing.PrintDocument
            doc.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
            doc.PrinterSettings.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
            AddHandler doc.PrintPage, AddressOf doc_PrintPage
            AddHandler doc.QueryPageSettings, AddressOf doc_QueryPageSettings 'handles adjusting the bounds for the Page Object (when Paper size is less than the coupon size)
            doc.PrinterSettings = pd1.PrinterSettings

            Dim dataRows As DataRow()
            ' Offsets are looked up by the chosen printer's name among DocType 1 rows; if several
            ' match, the last one wins, and with no match both stay 0.
            dataRows = DSp.Tables("PrinterSettings").Select("DocType = 1 AND Name = " & AlmeVo.xNullFunctions.sNull(pd1.PrinterSettings.PrinterName, 1))
            For Each dr As DataRow In dataRows
                AdjUpDown = AlmeVo.xNullFunctions.iNull(dr.Item("AdjUpDown"))
                AdjRightLeft = AlmeVo.xNullFunctions.iNull(dr.Item("AdjRightLeft"))
            Next

            ' dBRIndexed maps a billing record ID to its data rows; indexing an ID with no entry
            ' throws and ends the run through the Catch.
            Dim dBRIndexed As Dictionary(Of Integer, List(Of DataRow)) = GetBillingRecordsIndexed(arCBR)

            For Each cbr As ClientBillingRecord In arCBR
                ' doc is disposed and set to Nothing at the end of every billing record, so each
                ' later record rebuilds it here with the same printer, margins and handlers.
                If doc Is Nothing Then
                    doc = New System.Drawing.Printing.PrintDocument
                    doc.PrinterSettings = pd1.PrinterSettings
                    doc.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
                    AddHandler doc.PrintPage, AddressOf doc_PrintPage
                    AddHandler doc.QueryPageSettings, AddressOf doc_QueryPageSettings
                End If
                If cbr.CalcType = ClientBillingRecord.CalculationTypes.PerSF_Direct Then
                    ' The per-square-foot rate is computed once per record and multiplied by each
                    ' row's BillableSQFT below.
                    perSfAmount = GeneratePerSFAmount(cbr, dBRIndexed)
                End If

                If cbr.CalcType = ClientBillingRecord.CalculationTypes.PercentOfTotalGrouping Then
                    ' The number of coupons sharing this grouping record, used to split its amount
                    ' evenly across them.
                    totalNumCoupons = couponTotals(AlmeVo.xNullFunctions.iNull(cbr.BillingRecordID))
                End If

                Dim cgVal As Integer = 0
                Dim csVal As Integer = 0



                ' Only rows not yet flagged Used and with a non-null Include are billed. They are
                ' taken in AccountNumber order, so coupons come out sorted by account.
                For Each r As DataRow In dBRIndexed(AlmeVo.xNullFunctions.iNull(cbr.BillingRecordID, 1)) _
                    .Where(Function(row) row.Item("Used") Is DBNull.Value AndAlso Not row.Item("Include") Is DBNull.Value) _
                    .OrderBy(Function(row) row("AccountNumber"))

                    ' On a change of CouponSettingID, the first CS row with the new ID is taken.
                    If Not AlmeVo.xNullFunctions.iNull(r.Item("CouponSettingID"), 0) = csVal Then
                        csVal = AlmeVo.xNullFunctions.iNull(r.Item("CouponSettingID"), 0)
                        Dim CSdrs As DataRow() = DSp.Tables("CS").Select("CouponSettingID = " & AlmeVo.xNullFunctions.iNull(csVal, 1))

                        For Each drCS In CSdrs
                            cs = drCS
                            Exit For
                        Next

                        If cs Is Nothing Then 'failsave for default coupon if one of the coupons rows doesnt have a cs match.
                            ' The first row flagged IsDefault serves as the fallback setting.
                            Dim CSbase As DataRow() = DSp.Tables("CS").Select("IsDefault = " & AlmeVo.xNullFunctions.bNull(True, 1))
                            For Each dbase In CSbase
                                cs = dbase
                                Exit For
                            Next
                        End If
                        cpnSetting = New CouponSetting(cs, True)
                    End If
                    ' When several units share a page, a unit change only restarts the counter.
                    ' Otherwise any queued coupons are printed and a fresh document is begun, so
                    ' each unit starts on its own page.
                    If MultiUnitPerPage Then
                        If Not cgVal = AlmeVo.xNullFunctions.iNull(r.Item("UnitAccountID"), 0) Then
                            cgVal = AlmeVo.xNullFunctions.iNull(r.Item("UnitAccountID"), 0)
                            unitGroupCounter = 0
                        End If
                    ElseIf Not cgVal = AlmeVo.xNullFunctions.iNull(r.Item("UnitAccountID"), 0) Then
                        If Not mARPrintOuts Is Nothing AndAlso mARPrintOuts.Count > 0 Then
                            doc.Print()
                            RemoveHandler doc.PrintPage, AddressOf doc_PrintPage
                            RemoveHandler doc.QueryPageSettings, AddressOf doc_QueryPageSettings
                            doc.Dispose()
                            doc = Nothing
                            doc = New System.Drawing.Printing.PrintDocument
                            doc.PrinterSettings = pd1.PrinterSettings
                            doc.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
                            AddHandler doc.PrintPage, AddressOf doc_PrintPage
                            AddHandler doc.QueryPageSettings, AddressOf doc_QueryPageSettings
                        End If
                        cgVal = AlmeVo.xNullFunctions.iNull(r.Item("UnitAccountID"), 0)
                        unitGroupCounter = 0
                    End If

                    ' matchAcctWFS stays 0 when ACH units are included. Otherwise it becomes
                    ' non-zero if the unit has an ACH row, or if its account number matches a
                    ' CynoVia scheduled payment for this record's T-account.
                    Dim matchAcctWFS As Integer = 0
                    If mIncludeACH = False Then
                        matchAcctWFS = mDS.Tables("ACH").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(r.Item("UnitAccountID"), 0)).Length
                        If matchAcctWFS = 0 Then
                            matchAcctWFS = IIf(Common_Objects.Globals.MatchWithCynoViaAccountNumbers(AlmeVo.xNullFunctions.sNull(r.Item("AccountNumber"), 0), cbr.TAcctID, cbr.IsDefaultTAcctID, mCynoViaScheduledPayments), 1, 0)
                        End If
                    End If

                    ' The row is flagged before the payment check decides, so a unit skipped for
                    ' automatic payment is also kept out of add-on scans and later records.
                    r.Item("Used") = "X"

                    'If there's an active AutoPmnt record for this unit, bypass printing the coupon altogether
                    If matchAcctWFS = 0 Then

                        ' The remit block stacks legal name, RemitAddress1, RemitAddress2 only
                        ' when non-empty, then "City, State  Zip".
                        accountName = AlmeVo.xNullFunctions.sNull(r.Item("LegalName"), 0)
                        accountAddress = AlmeVo.xNullFunctions.sNull(r.Item("LegalName"), 0) & vbNewLine & _
                               AlmeVo.xNullFunctions.sNull(r.Item("RemitAddress1"), 0) & vbNewLine & _
                               IIf(AlmeVo.xNullFunctions.sNull(r.Item("RemitAddress2"), 0) = "", "", AlmeVo.xNullFunctions.sNull(r.Item("RemitAddress2"), 0) & vbNewLine) & _
                               AlmeVo.xNullFunctions.sNull(r.Item("RemitCity"), 0) & ", " & _
                               AlmeVo.xNullFunctions.sNull(r.Item("RemitState"), 0) & "  " & _
                               AlmeVo.xNullFunctions.sNull(r.Item("RemitZip"), 0)

                        ' Closing rounds Amount to cents. PercentOfTotalGrouping splits Amount
                        ' over the coupon count, e.g. 1000.00 over 8 gives 125.00, and a count of
                        ' 0 is treated as 1. PerSF_Direct multiplies the rate by BillableSQFT.
                        ' FixedAmountOverride multiplies Amount by BillingValue. Any other
                        ' positive type takes PercentValue percent, e.g. 2000.00 at 12.5 gives
                        ' 250.00. Every branch then applies the record's RoundCurrency rule, and a
                        ' type of 0 or less leaves 0.
                        Dim billAmt As Decimal = 0
                        If cbr.CalcType = ClientBillingRecord.CalculationTypes.Closing Then
                            billAmt = Common_Objects.Globals.RoundCurrency(cbr.Rounding, Math.Round(cbr.Amount, 2))
                        ElseIf cbr.CalcType = ClientBillingRecord.CalculationTypes.PercentOfTotalGrouping Then
                            billAmt = Common_Objects.Globals.RoundCurrency(cbr.Rounding, cbr.Amount / IIf(totalNumCoupons = 0, 1, totalNumCoupons))
                        ElseIf cbr.CalcType = ClientBillingRecord.CalculationTypes.PerSF_Direct Then
                            billAmt = Common_Objects.Globals.RoundCurrency(cbr.Rounding, perSfAmount * AlmeVo.xNullFunctions.iNull(r.Item("BillableSQFT"), 0))
                        ElseIf cbr.CalcType = ClientBillingRecord.CalculationTypes.FixedAmountOverride Then
                            billAmt = Common_Objects.Globals.RoundCurrency(cbr.Rounding, cbr.Amount * AlmeVo.xNullFunctions.decNull(r.Item("BillingValue")))
                        ElseIf cbr.CalcType > 0 Then
                            billAmt = Common_Objects.Globals.RoundCurrency(cbr.Rounding, Math.Round(cbr.Amount * (AlmeVo.xNullFunctions.decNull(r.Item("PercentValue")) / 100), 2))
                        End If

                        'Check for add-ons

                        'Add Add-ONs to to main charge'

                        Dim mQrApiRequestsList As New List(Of QRRequest)
                        ' result.Item1 says whether client coupons may carry a QR URL, and Item2
                        ' is passed to GetQrUrlResponse. The flag is forced False unless the CD
                        ' table's first row has IncludeQRCodeStatements set to true in any letter
                        ' case, and this flag is what PrintCoupon receives.
                        Dim result = QRGenerator.IsFormatTypeAllowedForQrUrl(AlmeVo.Enums.CouponTypes.Client)
                        If mDS.Tables("CD").Rows.Count > 0 AndAlso mDS.Tables("CD").Rows(0)("IncludeQRCodeStatements").ToString().ToLower = "true" AndAlso result.Item1 Then
                            mQrApiRequestsList = GetQrUrlResponse(result.Item2, QRGenerator.GetQrUrlTtlByFormat(AlmeVo.Enums.CouponTypes.Client), arCBR, QRGenerator.GetCampaignByCouponFormat(AlmeVo.Enums.CouponTypes.Client))
                        Else
                            result.Item1 = False
                        End If

                        'Start checking for addons
                        For i As Integer = totalNumBillingRecords To arCBR.Count - 1
                            ' A record counts as an add-on of cbr when its BillingRecordID is
                            ' listed in cbr.BillingRecordIDs. The scan starts at the current
                            ' record's index, so only this record and later ones qualify.
                            Dim mainCharge As ClientBillingRecord = CType(arCBR(i), ClientBillingRecord)
                            If cbr.BillingRecordIDs.Contains(mainCharge.BillingRecordID) Then

                                Dim mainChargeAmt As Decimal = 0
                                Dim perSQFTAmt As Decimal = 0
                                Dim m_totalNumCoupons As Integer = 0

                                'PerSF Changes - Charge addons as PerSF reacalculation happens
                                If mainCharge.CalcType = ClientBillingRecord.CalculationTypes.PerSF_Direct Then
                                    perSQFTAmt = GeneratePerSFAmount(mainCharge, dBRIndexed)
                                End If

                                If mainCharge.CalcType = ClientBillingRecord.CalculationTypes.PercentOfTotalGrouping Then
                                    ' The grouping total is read under the main record's ID,
                                    ' cbr.BillingRecordID.
                                    m_totalNumCoupons = couponTotals(AlmeVo.xNullFunctions.iNull(cbr.BillingRecordID, 0))
                                End If

                                ' Every still-unused included row of the add-on record adds its
                                ' amount into billAmt and is flagged Used, so that amount lands on
                                ' this coupon and is skipped when the add-on's own turn comes.
                                For Each ro As DataRow In dBRIndexed(AlmeVo.xNullFunctions.iNull(mainCharge.BillingRecordID, 1)) _
                                .Where(Function(row) row.Item("Used") Is DBNull.Value AndAlso Not row.Item("Include") Is DBNull.Value) _
                                .OrderBy(Function(row) row("AccountNumber"))

                                    ' Closing adds the raw Amount without rounding. PerSF_Direct
                                    ' and FixedAmountOverride read BillableSQFT and BillingValue
                                    ' from the main row r, and the percentage branch reads
                                    ' PercentValue from the add-on row ro.
                                    If mainCharge.CalcType = ClientBillingRecord.CalculationTypes.Closing Then
                                        mainChargeAmt = mainCharge.Amount
                                    ElseIf mainCharge.CalcType = ClientBillingRecord.CalculationTypes.PercentOfTotalGrouping Then
                                        mainChargeAmt = Common_Objects.Globals.RoundCurrency(mainCharge.Rounding, mainCharge.Amount / IIf(m_totalNumCoupons = 0, 1, m_totalNumCoupons))
                                    ElseIf mainCharge.CalcType = ClientBillingRecord.CalculationTypes.PerSF_Direct Then
                                        mainChargeAmt = Common_Objects.Globals.RoundCurrency(mainCharge.Rounding, perSQFTAmt * AlmeVo.xNullFunctions.iNull(r.Item("BillableSQFT"), 0))
                                    ElseIf mainCharge.CalcType = ClientBillingRecord.CalculationTypes.FixedAmountOverride Then
                                        mainChargeAmt = Common_Objects.Globals.RoundCurrency(mainCharge.Rounding, mainCharge.Amount * AlmeVo.xNullFunctions.decNull(r.Item("BillingValue")))
                                    ElseIf mainCharge.CalcType > 0 Then
                                        mainChargeAmt = Common_Objects.Globals.RoundCurrency(mainCharge.Rounding, Math.Round(mainCharge.Amount * (AlmeVo.xNullFunctions.decNull(ro.Item("PercentValue")) / 100), 2))
                                    End If

                                    ro.Item("Used") = "X"

                                    billAmt = billAmt + mainChargeAmt
                                Next
                            End If
                        Next

                        ' One coupon per billing period: dueDate starts at StartDate, and the loop
                        ' runs while it is before the day after EndDate, so a period starting on
                        ' EndDate still prints. Monthly from Jan 1 to Mar 1 gives Jan 1, Feb 1 and
                        ' Mar 1.
                        Dim dueDate As Date = cbr.StartDate

                        'Apply End Date
                        While dueDate < cbr.EndDate.AddDays(1)

                            Dim acctNum = GetAccountNumber(cbr.ClientID, AlmeVo.xNullFunctions.bNull(r.Item("RemoveTAcctExtension"), 0), AlmeVo.xNullFunctions.sNull(r.Item("AccountNumber"), 0), cbr.TAcctID)
                            Dim propertyName As String = ""
                            Dim propertyAddress As String = ""

                            ' propertyName stacks the optional InCareOf line, then Address1 with "
                            ' # unit" when UnitNumber is set, then an optional Address2, then
                            ' "City, State Zip". The comma after City is dropped when City is
                            ' empty.
                            propertyName = IIf(AlmeVo.xNullFunctions.sNull(r.Item("InCareOf"), 0) = "", "", AlmeVo.xNullFunctions.sNull(r.Item("InCareOf"), 0) & vbNewLine) & _
                            AlmeVo.xNullFunctions.sNull(r.Item("Address1"), 0) & _
                            IIf(AlmeVo.xNullFunctions.sNull(r.Item("UnitNumber"), 0) = "", "", " # " & AlmeVo.xNullFunctions.sNull(r.Item("UnitNumber"), 0)) & vbNewLine & _
                            IIf(AlmeVo.xNullFunctions.sNull(r.Item("Address2"), 0) = "", "", AlmeVo.xNullFunctions.sNull(r.Item("Address2"), 0) & vbNewLine) & _
                            AlmeVo.xNullFunctions.sNull(r.Item("City"), 0) & IIf(AlmeVo.xNullFunctions.sNull(r.Item("City"), 0) = "", "", ", ") & AlmeVo.xNullFunctions.sNull(r.Item("State"), 0) & " " & AlmeVo.xNullFunctions.sNull(r.Item("ZipCode"), 0)


                            ' Same layout built from the Unit-prefixed fields, without an
                            ' in-care-of line.
                            propertyAddress = AlmeVo.xNullFunctions.sNull(r.Item("UnitAddress1"), 0) & _
                                              IIf(AlmeVo.xNullFunctions.sNull(r.Item("UnitUnitNumber"), 0) = "", "", " # " & AlmeVo.xNullFunctions.sNull(r.Item("UnitUnitNumber"), 0)) & vbNewLine & _
                                              IIf(AlmeVo.xNullFunctions.sNull(r.Item("UnitAddress2"), 0) = "", "", AlmeVo.xNullFunctions.sNull(r.Item("UnitAddress2"), 0) & vbNewLine) & _
                                              AlmeVo.xNullFunctions.sNull(r.Item("UnitCity"), 0) & _
                                              IIf(AlmeVo.xNullFunctions.sNull(r.Item("UnitCity"), 0) = "", "", ", ") & _
                                              AlmeVo.xNullFunctions.sNull(r.Item("UnitState"), 0) & " " & _
                                              AlmeVo.xNullFunctions.sNull(r.Item("UnitZipCode"), 0)


                            Dim lateDays As Integer = AlmeVo.xNullFunctions.iNull(r.Item("StatementLateDays"), 0)
                            Dim lateFeeValue As Decimal = AlmeVo.xNullFunctions.decNull(r.Item("StatementLateFee"))
                            Dim latefeePercentage As Decimal = AlmeVo.xNullFunctions.decNull(r.Item("LateFeePercentage"))

                            ' A StatementLateDays of 0 on the row switches all three late values
                            ' to the management company defaults, replacing any fee or percentage
                            ' set on the row.
                            If lateDays = 0 Then
                                lateDays = Globals.gMgmtCo.DefaultStatementLateDay
                                lateFeeValue = Globals.gMgmtCo.DefaultStatementFixedLateFee
                                latefeePercentage = Globals.gMgmtCo.DefaultStatementPercentageLateFee
                            End If

                            ' A positive percentage replaces the fixed fee with that share of the
                            ' full bill including add-ons, e.g. 250.00 at 5 gives 12.50.
                            If latefeePercentage > 0 Then
                                lateFeeValue = Math.Round(billAmt * (latefeePercentage / 100), 2)
                            End If

                            ' lateDays acts as a day offset into dueDate's month and is raised to
                            ' at least 1. Up to 30 it is a day of that month capped at the month's
                            ' length, so 30 in February gives the 28th or 29th. Exactly 31 means
                            ' the month's last day.
                            Dim dueDay As Integer = Math.Max(1, lateDays)
                            Dim dueDateStr As Date
                            If dueDay > 30 Then
                                If dueDay = 31 Then
                                    dueDateStr = New DateTime(dueDate.Year, dueDate.Month, Date.DaysInMonth(dueDate.Year, dueDate.Month))
                                Else
                                    ' Above 31 the offset splits into whole 30-day months plus a
                                    ' remainder. 45 gives the 15th of the next month, and 60 gives
                                    ' the 1st two months on because a remainder of 0 is raised to
                                    ' 1. 59 from a January date in a non-leap year gives February
                                    ' 28.
                                    Dim actualDay As Integer = dueDay Mod 30
                                    Dim actualMonth As Integer = Math.Floor(dueDay / 30)
                                    If Date.DaysInMonth(dueDate.AddMonths(actualMonth).Year, dueDate.AddMonths(actualMonth).Month) < actualDay Then
                                        dueDateStr = New DateTime(dueDate.AddMonths(actualMonth).Year, dueDate.AddMonths(actualMonth).Month, Date.DaysInMonth(dueDate.AddMonths(actualMonth).Year, dueDate.AddMonths(actualMonth).Month))
                                    Else
                                        dueDateStr = New DateTime(dueDate.AddMonths(actualMonth).Year, dueDate.AddMonths(actualMonth).Month, Math.Max(actualDay, 1))
                                    End If
                                End If
                            Else
                                If Date.DaysInMonth(dueDate.Year, dueDate.Month) < dueDay Then
                                    dueDateStr = New DateTime(dueDate.Year, dueDate.Month, Date.DaysInMonth(dueDate.Year, dueDate.Month))
                                Else
                                    dueDateStr = New DateTime(dueDate.Year, dueDate.Month, Math.Max(dueDay, 1))
                                End If
                            End If

                            Dim lockboxCode As String = ""

                            ' If several VPC rows match the row's GroupID and this record's
                            ' TAcctID, the last one's LockboxCode is used; with no match the code
                            ' stays empty.
                            For Each vpc As DataRow In DSp.Tables("VPC").Select("GroupID = " & AlmeVo.xNullFunctions.iNull(r.Item("GroupID"), 0) & " AND TacctID = " & AlmeVo.xNullFunctions.iNull(cbr.TAcctID, 1))
                                lockboxCode = AlmeVo.xNullFunctions.sNull(vpc.Item("LockboxCode"), 0)
                            Next
                            'partial coupons get printed if before the start date or printed if after start date. If not partial, it runs through the if as well
                            If (mPartial AndAlso dueDate >= mPartialStartDate AndAlso dueDate <= mPartialEndDate) OrElse Not mPartial Then
                                ' Outside the partial window nothing is rendered or queued and
                                ' unitGroupCounter stays put, but the due date still advances
                                ' below. A failed render returns False at once, and any coupons
                                ' already queued for this page are not printed.
                                If Not cp.PrintCoupon(tImg,
                                       AlmeVo.xNullFunctions.sNull(r.Item("MgmtCoID"), 0),
                                       AlmeVo.xNullFunctions.sNull(r.Item("ClientCode"), 0),
                                       lockboxCode,
                                       acctNum,
                                       AlmeVo.xNullFunctions.sNull(r.Item("DisplayName"), 0),
                                       AlmeVo.xNullFunctions.sNull(r.Item("LastName1"), 0),
                                       AlmeVo.xNullFunctions.sNull(r.Item("FirstName1"), 0),
                                       propertyName,
                                       propertyAddress,
                                       billAmt,
                                       cs,
                                       dueDate,
                                       lateFeeValue,
                                       dueDateStr,
                                       accountAddress,
                                       accountName,
                                       unitGroupCounter,
                                       AlmeVo.xNullFunctions.iNull(r.Item("ScanLineType"), 0),
                                       AlmeVo.xNullFunctions.sNull(r.Item("ClientLegalName"), 0),
                                       CouponNote,
                                       erMsg, result.Item1,
                                       GetAccountQrUrl(acctNum, cbr.ClientID, mQrApiRequestsList)) Then
                                    Return False
                                End If

                                Dim couponX As Integer = -3
                                Dim couponY As Integer


                                ' Created on first use, so the queued count used for stacking
                                ' starts at 0.
                                If mARPrintOuts Is Nothing Then
                                    mARPrintOuts = New ArrayList
                                End If

                                Dim bb As Rectangle
                                Dim rectF As RectangleF
                                ' Positions are in page-bound units and stack by how many
                                ' printouts are already queued. Normal places x at 231 and moves
                                ' down a quarter page per coupon, so a page 1100 high gives y of
                                ' 0, 275, 550 and 825, in a 619-wide, quarter-height box. Jumbo
                                ' places x at 0 and y at 366 per coupon plus 1 (1, 367, 733), in a
                                ' full-width, third-height box. Landscape stacks like Normal but
                                ' at x 0 and full width.
                                Select Case cpnSetting.CouponDimensions
                                    Case AlmeVo.Enums.CouponSizes.Normal

                                        couponX = 231

                                        bb = doc.DefaultPageSettings.Bounds
                                        couponY = bb.Height * 0.25 * mARPrintOuts.Count
                                        bb = doc.DefaultPageSettings.Bounds
                                        rectF = New Rectangle(0,
                                                              0,
                                                              619,
                                                              bb.Height * 0.25)

                                    Case AlmeVo.Enums.CouponSizes.Jumbo
                                        couponX = 0

                                        couponY = (368 - 2) * mARPrintOuts.Count + 1


                                        bb = doc.DefaultPageSettings.Bounds
                                        rectF = New Rectangle(0,
                                                              0,
                                                              bb.Width,
                                                              bb.Height * (1 / 3))

                                    Case AlmeVo.Enums.CouponSizes.Landscape
                                        couponX = 0

                                        bb = doc.DefaultPageSettings.Bounds
                                        couponY = bb.Height * 0.25 * mARPrintOuts.Count

                                        bb = doc.DefaultPageSettings.Bounds
                                        rectF = New Rectangle(0,
                                                              0,
                                                              bb.Width,
                                                              bb.Height * 0.25)

                                End Select


                                ' Printer offsets are scaled by 5/4, and the result is converted
                                ' back to Integer. A positive AdjRightLeft moves the coupon right,
                                ' and a positive AdjUpDown moves it up, e.g. AdjUpDown 4 lifts it
                                ' by 5.
                                couponX = couponX + AdjRightLeft * (5 / 4)

                                couponY = couponY - AdjUpDown * (5 / 4)


                                ' The box is moved to the coupon's position so the drawing
                                ' rectangle agrees with the X and Y passed alongside it.
                                rectF.X = couponX
                                rectF.Y = couponY

                                Dim po As New SharedObjects.PrintOutObject(tImg, couponX, couponY, rectF)

                                mARPrintOuts.Add(po)

                                ' A page holds four Normal or Landscape coupons or three Jumbo
                                ' ones. At that count the page is printed and a fresh document is
                                ' built with the same printer, margins and handlers.
                                If cpnSetting.CouponDimensions = AlmeVo.Enums.CouponSizes.Normal OrElse cpnSetting.CouponDimensions = AlmeVo.Enums.CouponSizes.Landscape Then
                                    If mARPrintOuts.Count = 4 Then
                                        doc.Print()
                                        RemoveHandler doc.PrintPage, AddressOf doc_PrintPage
                                        RemoveHandler doc.QueryPageSettings, AddressOf doc_QueryPageSettings 'handles adjusting the bounds for the Page Object (when Paper size is less than the coupon size)
                                        doc.Dispose()
                                        doc = Nothing
                                        GCwrap.Collect()
                                        doc = New System.Drawing.Printing.PrintDocument
                                        doc.PrinterSettings = pd1.PrinterSettings

                                        doc.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
                                        AddHandler doc.PrintPage, AddressOf doc_PrintPage
                                        AddHandler doc.QueryPageSettings, AddressOf doc_QueryPageSettings
                                    End If
                                End If
                                If cpnSetting.CouponDimensions = AlmeVo.Enums.CouponSizes.Jumbo Then
                                    If mARPrintOuts.Count = 3 Then
                                        doc.Print()
                                        RemoveHandler doc.PrintPage, AddressOf doc_PrintPage
                                        RemoveHandler doc.QueryPageSettings, AddressOf doc_QueryPageSettings 'handles adjusting the bounds for the Page Object (when Paper size is less than the coupon size)
                                        doc.Dispose()
                                        doc = Nothing
                                        GCwrap.Collect()
                                        doc = New System.Drawing.Printing.PrintDocument
                                        doc.PrinterSettings = pd1.PrinterSettings

                                        doc.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
                                        AddHandler doc.PrintPage, AddressOf doc_PrintPage
                                        AddHandler doc.QueryPageSettings, AddressOf doc_QueryPageSettings
                                    End If
                                End If
                                ' Counts only coupons actually queued for this unit.
                                unitGroupCounter += 1
                            End If


                            ' Each pass advances dueDate by the record's frequency in calendar
                            ' months. AddMonths caps the day at the target month's length, so Jan
                            ' 31 billed monthly gives Feb 28 or 29, and later dates stay on that
                            ' day.
                            Select Case cbr.Frequency
                                Case AlmeVo.Enums.Frequencies.Annually
                                    dueDate = dueDate.AddMonths(12)
                                Case AlmeVo.Enums.Frequencies.Monthly
                                    dueDate = dueDate.AddMonths(1)
                                Case AlmeVo.Enums.Frequencies.Quarterly
                                    dueDate = dueDate.AddMonths(3)
                                Case AlmeVo.Enums.Frequencies.SemiAnnually
                                    dueDate = dueDate.AddMonths(6)

                            End Select
                        End While        'loop through billing dates
                    End If
                Next ' each Account match LOOP
                ' After the record's rows are done, any partly filled page is printed and the
                ' document disposed, so the next record works on a new document.
                totalNumBillingRecords += 1
                If Not mARPrintOuts Is Nothing AndAlso mARPrintOuts.Count > 0 Then
                    doc.Print()
                End If
                RemoveHandler doc.PrintPage, AddressOf doc_PrintPage
                RemoveHandler doc.QueryPageSettings, AddressOf doc_QueryPageSettings 'handles adjusting the bounds for the Page Object (when Paper size is less than the coupon size)
                doc.Dispose()
                doc = Nothing
                GCwrap.Collect()
            Next  'Each Client Billing Record
            Return True

        Catch ex As Exception
            ' Any exception, including a missing dictionary key, becomes the error message and a
            ' False result.
            erMsg = ex.Message
            Return False
        End Try
    End Function


#End Region

End Class
