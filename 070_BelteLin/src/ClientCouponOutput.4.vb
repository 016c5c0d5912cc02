' Writes a CSV coupon file with one line for each qualifying tenant account under each client
' billing record. For each record it walks that record's unused rows in account-number order. It
' skips accounts that have an ACH row or a matching CynoVia scheduled payment, unless mIncludeACH
' is set. It then computes the coupon amount by calculation type and adds amounts from linked
' billing records for the same account. Finally it applies late-fee rules, builds an OCR scan line
' and appends client and remit address columns. Rows are stamped "Used" as they are consumed,
' which stops later billing records from billing the same row again.
Imports System.Data.SqlClient
Imports System.Math
Imports Microsoft.ApplicationBlocks.Data
Imports Microsoft.VisualBasic
Imports System.IO
Imports Common_Objects
Imports Common_Objects.Globals
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Enums
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports iTextSharp.text.factories
Imports SharedObjects.ReportBase
Imports iTextSharp.tool.xml
Imports SelectPdf
Imports SharedObjects.Functions
Imports SharedObjects
Imports System.Web.UI
Imports System.Web.UI.HtmlTextWriter
Imports talbero.datavault
Imports talbero.datavault.sdk
Imports EventQueue
Imports EventQueue.EQFunctions
Imports EventFactory
Imports EventFactory.EventBodyElement
Imports LanbeDex
Imports ZalnoTia
Imports iTextSharp.text.pdf.AcroFields
Imports CommonObjects

Partial Public Class ClientCouponOutput
#Region "Optimal Outsourcing File"
    ''' <summary>
    ''' couponTotals and indexedBillingRecords are both keyed by billing record ID, and a missing
    ''' key throws. Any exception is caught below, so the method returns False with erMsg set.
    ''' Output may already be partly written to sw by then.
    ''' </summary>
    Private Function BuildFileOptimalOutsourcingStyle(arCBR As ArrayList, bdoubleNames As Boolean, sw As StreamWriter, ByRef erMsg As String, couponTotals As Dictionary(Of Integer, Integer), indexedBillingRecords As Dictionary(Of Int32, List(Of DataRow))) As Boolean
        Try
            Dim mailOut As Decimal
            Dim totalCouponCount As Integer = 0
            Dim couponSeqNo As Integer = 0
            ' Nothing for a Decimal is 0D. The value is only reassigned for PerSF records and only
            ' read in the PerSF branch.
            Dim sfAmount As Decimal = Nothing
            For Each cbr As ClientBillingRecord In arCBR
                ' The per-square-foot rate is computed once per billing record and then multiplied
                ' by each row's BillableSQFT.
                If cbr.CalcType = ClientBillingRecord.CalculationTypes.PerSF Then sfAmount = GeneratePerSFAmount(cbr, indexedBillingRecords)
                ' FlatPerUnit splits the record's amount across this many coupons. The count is
                ' looked up here with a default ID of 0, while the row lookup below defaults to 1.
                If cbr.CalcType = ClientBillingRecord.CalculationTypes.FlatPerUnit Then totalCouponCount = couponTotals(xNullFunctions.iNull(cbr.BillingRecordID, 0, True))
                ' Order By makes coupons come out in account-number order within each billing
                ' record. Rows already stamped "Used" by an earlier record or a linked-record pass
                ' are excluded.
                For Each vpcRow As DataRow In (From row In indexedBillingRecords(xNullFunctions.iNull(cbr.BillingRecordID, 1, True)) Where row("Used") Is DBNull.Value Order By row!AccountNumber) 'for each qualifying tenant
                    Dim vpcLockboxCode As String = sNull(vpcRow("LockboxCode"), 0, True)
                    ' The lockbox code ends up as the LockboxCode of the last VPC row this Select
                    ' returns for the tenant's group and TAcctID. If none match, it keeps the
                    ' row's own code.
                    Dim vpcQualifyingRows() As DataRow = mDS.Tables("VPC").Select("GroupID = " & xNullFunctions.iNull(vpcRow("GroupID"), 1, True) & " AND TAcctID = " & xNullFunctions.iNull(cbr.TAcctID, 1, True)) 'get all the loans the tenant has for the given billing service
                    For Each vpcRow2 As DataRow In vpcQualifyingRows
                        vpcLockboxCode = sNull(vpcRow2.Item("LockboxCode"), 0, True)
                    Next

                    'do not apply coupon to accounts found in ACH file
                    Dim achLen As Integer = 0
                    ' When mIncludeACH is set, achLen stays 0 and every account gets a coupon.
                    ' Otherwise a matching ACH row or CynoVia scheduled payment suppresses the
                    ' coupon.
                    If Not mIncludeACH Then
                        ' The filter expression is built by string concatenation, and any ACH row
                        ' for the unit account counts as a match.
                        achLen = mDS.Tables("ACH").Select("UnitAccountID = " & iNull(vpcRow("UnitAccountID"), 0, True)).Length
                        If achLen = 0 Then
                            ' The IIf turns the scheduled-payment match into 1 or 0, so achLen
                            ' works purely as a suppress flag.
                            achLen = IIf(MatchWithCynoViaAccountNumbers(sNull(vpcRow("AccountNumber"), 0, True), cbr.TAcctID, cbr.IsDefaultTAcctID, mCynoViaScheduledPayments), 1, 0)
                        End If
                    End If

                    ' Only rows that get a coupon are stamped "Used". Rows suppressed by ACH stay
                    ' unstamped and can still qualify under a later billing record.
                    If achLen = 0 Then
                        'tenant has no ACH record so print coupon for him
                        Dim arLine As New ArrayList()
                        ' The same account string fills both the account holder name and account
                        ' number columns, and it also feeds the OCR line.
                        Dim sTAcct As String = GetAccountNumber(cbr.ClientID, xNullFunctions.bNull(vpcRow("RemoveTAcctExtension"), 0, True), sNull(vpcRow("AccountNumber"), 0, True), cbr.TAcctID)
                        vpcRow("Used") = "X"


                        'Account Holder Name
                        arLine.Add(sTAcct)

                        'Tenant Account Number
                        arLine.Add(sTAcct)

                        'Tenant Code
                        arLine.Add(xNullFunctions.iNull(vpcRow("ClientID"), 0, True))

                        ' With bdoubleNames the first person's name is always used. Otherwise
                        ' DisplayName wins when it is not empty.
                        Dim sFullName As String = ""
                        If bdoubleNames Then
                            sFullName = sNull(vpcRow("FirstName1"), 0, True) & " " & sNull(vpcRow("LastName1"), 0, True)
                        Else
                            If sNull(vpcRow("DisplayName"), 0, True) <> "" Then
                                sFullName = sNull(vpcRow("DisplayName"), 0, True)
                            Else
                                sFullName = sNull(vpcRow("FirstName1"), 0, True) & " " & sNull(vpcRow("LastName1"), 0, True)
                            End If
                        End If
                        'Unit Line 1
                        arLine.Add(sFullName)

                        ' If the unit number is empty, the "RE:" line is just "RE: " plus
                        ' UnitAddress1 with no trailing space.
                        Dim sUnitNum As String = ""
                        sUnitNum = sNull(vpcRow("UnitUnitNumber"), 0, True)
                        'Unit Line 2
                        arLine.Add("RE: " & sNull(vpcRow("UnitAddress1"), 0, True) & IIf(sUnitNum = "", "", " " & sUnitNum))

                        'Attn Line
                        arLine.Add(sFullName)

                        ' Mailing address fields start from the tenant's own address and may be
                        ' replaced just below.
                        Dim sAddress1 As String = sNull(vpcRow("Address1"), 0, True)
                        Dim sAddress2 As String = sNull(vpcRow("Address2"), 0, True)
                        Dim sCity As String = sNull(vpcRow("City"), 0, True)
                        Dim sState As String = sNull(vpcRow("State"), 0, True)
                        Dim sZip As String = sNull(vpcRow("ZipCode"), 0, True)
                        Dim sCountry As String = sNull(vpcRow("Country"), 0, True)
                        Dim sInCareOf As String = sNull(vpcRow("InCareOf"), 0, True)

                        ' When both mailing address lines are empty, the whole address falls back
                        ' to the unit's address. UnitUnitNumber is appended as "Address # Unit".
                        ' For example, "Main St" and "4B" become "Main St # 4B". When a mailing
                        ' address exists, the separate UnitNumber column is appended in the same
                        ' form.
                        If sAddress1 = "" AndAlso sAddress2 = "" Then
                            sAddress1 = sNull(vpcRow("UnitAddress1"), 0, True)
                            sAddress2 = sNull(vpcRow("UnitAddress2"), 0, True)
                            sCity = sNull(vpcRow("UnitCity"), 0, True)
                            sState = sNull(vpcRow("UnitState"), 0, True)
                            sZip = sNull(vpcRow("UnitZipCode"), 0, True)
                            sCountry = sNull(vpcRow("UnitCountry"), 0, True)

                            If sNull(vpcRow("UnitUnitNumber"), 0, True) <> "" Then
                                sAddress1 = sAddress1 & " # " & sNull(vpcRow("UnitUnitNumber"), 0, True)
                            End If
                        ElseIf sNull(vpcRow("UnitNumber"), 0, True) <> "" Then
                            sAddress1 = sAddress1 & " # " & sNull(vpcRow("UnitNumber"), 0, True)
                        End If

                        'Attn Line
                        If bdoubleNames Then
                            ' In two-name mode the attention line holds the second person's name,
                            ' otherwise the InCareOf value.
                            arLine.Add(sNull(vpcRow("FirstName2"), 0, True) & " " & sNull(vpcRow("LastName2"), 0, True))
                        Else
                            arLine.Add(sInCareOf)
                        End If
                        'Address Line 1
                        arLine.Add(sAddress1)
                        'Address Line 2
                        arLine.Add(sAddress2)
                        'City State Zip
                        arLine.Add(sCity & ", " & sState & "  " & sZip)
                        'Email Address
                        arLine.Add(sNull(vpcRow("Email1"), 0, True))
                        'Barcode Line
                        arLine.Add("")

                        'Mgmt Co ID
                        arLine.Add(sNull(vpcRow("MgmtCoID"), 0, True))

                        'Lockbox code
                        arLine.Add(vpcLockboxCode)

                        'Mail-out
                        mailOut = 0D
                        ' For example, FlatPerUnit with Amount 1000 and a count of 8 gives 125
                        ' before RoundCurrency, and a zero count divides by 1 so the whole amount
                        ' is billed. Any other positive CalcType is treated as a percentage:
                        ' Amount 2000 with PercentValue 5 gives 100.00. A type matching none of
                        ' these leaves mailOut at 0.
                        If cbr.CalcType = ClientBillingRecord.CalculationTypes.FlatAmount Then
                            mailOut = RoundCurrency(cbr.rounding, Math.Round(cbr.Amount, 2))
                        ElseIf cbr.CalcType = ClientBillingRecord.CalculationTypes.FlatPerUnit Then
                            mailOut = RoundCurrency(cbr.rounding, (cbr.Amount / IIf(totalCouponCount = 0, 1, totalCouponCount)))
                        ElseIf cbr.CalcType = ClientBillingRecord.CalculationTypes.PerSF Then
                            mailOut = RoundCurrency(cbr.rounding, sfAmount * xNullFunctions.iNull(vpcRow("BillableSQFT"), 0, True))
                        ElseIf cbr.CalcType = ClientBillingRecord.CalculationTypes.PerUnit Then
                            mailOut = RoundCurrency(cbr.rounding, xNullFunctions.decNull(vpcRow("BillingValue"), 0, True) * cbr.Amount)
                        ElseIf cbr.CalcType > 0 Then
                            mailOut = RoundCurrency(cbr.rounding, Math.Round(cbr.Amount * (xNullFunctions.decNull(vpcRow("PercentValue"), 0, True) / 100), 2))
                        End If

                        'include amounts from using same VPC account number for different BRID
                        For cbrIndex As Integer = couponSeqNo To arCBR.Count - 1
                            ' couponSeqNo is the outer record's own index in arCBR, because it is
                            ' incremented once per outer iteration. So only the current and later
                            ' records are checked for linkage.
                            Dim cbr2 As ClientBillingRecord = arCBR(cbrIndex)
                            If cbr.BillingRecordIDs.Contains(cbr2.BillingRecordID) Then
                                Dim mailOut2 As Decimal = 0D
                                Dim sfAmount2 As Decimal = 0D
                                Dim totalCouponCount2 As Integer = 0
                                If cbr2.CalcType = ClientBillingRecord.CalculationTypes.PerSF Then sfAmount2 = GeneratePerSFAmount(cbr2, indexedBillingRecords)
                                ' The FlatPerUnit count for the linked record is looked up under
                                ' the outer record's BillingRecordID.
                                If cbr2.CalcType = ClientBillingRecord.CalculationTypes.FlatPerUnit Then totalCouponCount2 = couponTotals(xNullFunctions.iNull(cbr.BillingRecordID, 0, True))
                                ' Only unused rows of the linked record with exactly the same
                                ' AccountNumber are merged into this coupon.
                                For Each vpcRow3 As DataRow In (From row In indexedBillingRecords(xNullFunctions.iNull(cbr2.BillingRecordID, 1, True)) Where row("Used") Is DBNull.Value AndAlso row("AccountNumber") = vpcRow("AccountNumber") Order By row!AccountNumber) 'for each qualifying tenant
                                    If cbr2.CalcType = ClientBillingRecord.CalculationTypes.FlatAmount Then
                                        ' The FlatAmount branch adds the raw Amount without
                                        ' calling RoundCurrency.
                                        mailOut2 = cbr2.Amount
                                    ElseIf cbr2.CalcType = ClientBillingRecord.CalculationTypes.FlatPerUnit Then
                                        mailOut2 = RoundCurrency(cbr2.rounding, (cbr2.Amount / IIf(totalCouponCount2 = 0, 1, totalCouponCount2)))
                                    ElseIf cbr2.CalcType = ClientBillingRecord.CalculationTypes.PerSF Then
                                        ' The PerSF and PerUnit branches read BillableSQFT and
                                        ' BillingValue from the outer row vpcRow. The percentage
                                        ' branch reads PercentValue from the linked row vpcRow3.
                                        mailOut2 = RoundCurrency(cbr2.rounding, sfAmount2 * xNullFunctions.iNull(vpcRow("BillableSQFT"), 0, True))
                                    ElseIf cbr2.CalcType = ClientBillingRecord.CalculationTypes.PerUnit Then
                                        mailOut2 = RoundCurrency(cbr2.rounding, cbr2.Amount * xNullFunctions.decNull(vpcRow("BillingValue"), 0, True))
                                    ElseIf cbr2.CalcType > 0 Then
                                        mailOut2 = RoundCurrency(cbr2.rounding, Math.Round(cbr2.Amount * (xNullFunctions.decNull(vpcRow3!PercentValue, 0, True) / 100), 2))
                                    End If
                                    ' Stamping the linked row means it will not produce its own
                                    ' coupon when the outer loop reaches its billing record later.
                                    vpcRow3!Used = "X"

                                    ' Each still-unused row of a linked record for the same account adds its amount to
                                    ' this coupon's total.
                                    mailOut += mailOut2
                                Next
                            End If
                        Next

                        ' A row with StatementLateDays of 0 takes both late-fee values from the
                        ' management company's defaults, replacing the row's own fees.
                        Dim lateDays As Integer = xNullFunctions.iNull(vpcRow!StatementLateDays, 0, True)
                        Dim fixedLateFee As Decimal = xNullFunctions.decNull(vpcRow!StatementLateFee, 0, True)
                        Dim percentLateFee As Decimal = xNullFunctions.decNull(vpcRow!LateFeePercentage, 0, True)
                        If lateDays = 0 Then
                            Dim dv_Mgmt_Coupon_LateFee_Day As String = Globals.gMgmtCo.DefaultStatementLateDay
                            Dim dv_Mgmt_Coupon_LateFee_Fixed As Decimal = Globals.gMgmtCo.DefaultStatementFixedLateFee
                            Dim dv_Mgmt_Coupon_LateFee_Pct As Decimal = Globals.gMgmtCo.DefaultStatementPercentageLateFee

                            fixedLateFee = dv_Mgmt_Coupon_LateFee_Fixed
                            percentLateFee = dv_Mgmt_Coupon_LateFee_Pct
                        End If
                        ' A positive percentage overrides the fixed fee and is applied to the
                        ' combined total. For example, a total of 250 at 5 percent gives a late
                        ' fee of 12.50.
                        If percentLateFee > 0 Then
                            'percent gets precedence over fixed, if final value is above 0
                            fixedLateFee = Math.Round(mailOut * (percentLateFee / 100), 2)
                        End If

                        arLine.Add(mailOut)
                        arLine.Add(fixedLateFee)
                        ' This holds the zero-based index that the first of the two blank columns
                        ' added next will occupy.
                        Dim PmtAmtColumn As Integer = arLine.Count 'keep track of pay amount column for the scan lines
                        arLine.Add("")
                        arLine.Add("")

                        Dim sLbxDisplayName As String = ""
                        ' If the r_Entity or r_DisplayName column is missing, the exception is
                        ' swallowed and the name keeps whatever value it had.
                        Try
                            sLbxDisplayName = sNull(vpcRow("r_Entity"), 0, True)
                            If sLbxDisplayName = "" Then
                                sLbxDisplayName = sNull(vpcRow("r_DisplayName"), 0, True)
                            End If
                        Catch ex As Exception
                        End Try
                        Dim sOCRLine As String = ""

                        ' Both date arguments are Today, and the scan line type comes from the
                        ' row's integer value cast to the ScanLineTypes enum.
                        sOCRLine = BuildOCRLine(sNull(vpcRow("MgmtCoID"), 0, True), sNull(vpcRow("ClientCode"), 0, True),
                                       vpcLockboxCode, sTAcct, sNull(vpcRow("LastName1"), 0, True),
                                       sNull(vpcRow("FirstName1"), 0, True), sLbxDisplayName, mailOut, fixedLateFee,
                                       Today, Today, CType(xNullFunctions.iNull(vpcRow!ScanLineType, 0, True), AlmeVo.Enums.ScanLineTypes))
                        arLine.Add(sOCRLine)

                        'Client Legal Name
                        arLine.Add(sNull(vpcRow("LegalName"), 0, True))
                        arLine.Add(sNull(vpcRow("OfficialAddress1"), 0, True))
                        arLine.Add(sNull(vpcRow("OfficialAddress2"), 0, True))
                        arLine.Add(sNull(vpcRow("OfficialAddress3"), 0, True))
                        arLine.Add("")
                        ' The city line is written only when OfficialCity is non-empty, in the
                        ' form "City, State  Zip" with two spaces before the zip. Otherwise an
                        ' empty column is written.
                        arLine.Add(IIf(Not sNull(vpcRow("OfficialCity"), 0, True) = "", sNull(vpcRow("OfficialCity"), 0, True) & ", " & sNull(vpcRow("OfficialState"), 0, True) & "  " & sNull(vpcRow("OfficialZip"), 0, True), ""))
                        arLine.Add(sNull(vpcRow("OfficialPhone"), 0, True))
                        arLine.Add(sNull(vpcRow("OfficialFax"), 0, True))

                        ' Remit information
                        arLine.Add(sNull(vpcRow("LegalName"), 0, True))
                        arLine.Add(sNull(vpcRow("RemitAddress1"), 0, True))
                        arLine.Add(sNull(vpcRow("RemitAddress2"), 0, True))
                        arLine.Add("")
                        ' The remit city line follows the same rule, keyed on RemitCity.
                        arLine.Add(IIf(Not sNull(vpcRow("RemitCity"), 0, True) = "", sNull(vpcRow("RemitCity"), 0, True) & ", " & sNull(vpcRow("RemitState"), 0, True) & "  " & sNull(vpcRow("RemitZip"), 0, True), ""))

                        arLine.Add(sNull(vpcRow("LegalName"), 0, True))
                        arLine.Add(sNull(vpcRow("OfficialAddress1"), 0, True))
                        arLine.Add(sNull(vpcRow("OfficialAddress2"), 0, True))
                        arLine.Add(sNull(vpcRow("OfficialAddress3"), 0, True))

                        arLine.Add(IIf(Not sNull(vpcRow("OfficialCity"), 0, True) = "", sNull(vpcRow("OfficialCity"), 0, True) & ", " & sNull(vpcRow("OfficialState"), 0, True) & "  " & sNull(vpcRow("OfficialZip"), 0, True), ""))

                        'write out the csv
                        Dim sCSV As String = ""
                        Dim iCellCount As Integer = 0
                        ' Non-string cells such as the Decimal amounts and the Integer client ID
                        ' are converted to String as the loop variable is assigned.
                        For Each sCell As String In arLine
                            ' Each cell passes through appendItem, and commas go between cells but
                            ' not after the last one.
                            sCSV &= appendItem(sCell, False) & IIf(iCellCount < (arLine.Count - 1), ",", "")
                            iCellCount += 1
                        Next
                        sw.WriteLine(sCSV)
                    End If
                Next
                ' Advancing this after each record keeps it equal to the index of the next outer
                ' billing record.
                couponSeqNo += 1
            Next

            ' The flush happens only on success; an exception skips it.
            sw.Flush()
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

#End Region

End Class
