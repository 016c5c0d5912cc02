' Writes coupon lines to a CSV stream, one line per unused billing row and billing period. For
' each client billing record, it works out the base charge and adds the charges from the linked
' maintenance records. It then computes the late fee and scan line and writes a line for each
' period between the start and stop dates. Rows are marked "Used" as they are consumed, so later
' records and the maintenance pass skip them. The partial start date is a field changed inside the
' loop, so the order of records in arCBR affects the dates.
Imports System.Math
Imports CommonClasses
Imports BelteLin.ClientBilling
Imports Common_Objects.Globals
Imports Integrations.APIIntegration
Imports AlmeVo.xNullFunctions
Imports SharedObjects.Functions
Imports SharedObjects.ClientBillingRecord
Imports SharedObjects.DocumentManagement
Imports SharedObjects.DataTools

Partial Public Class ClientCouponOutput

  Private Function BuildFileOptimalOutsourcingStyleAdvanced(arCBR As ArrayList, bdoubleNames As Boolean, sw As IO.StreamWriter, ByRef erMsg As String, couponTotals As Dictionary(Of Integer, Integer), indexedBillingRecords As Dictionary(Of Integer, List(Of DataRow))) As Boolean

    Try
      Dim prvMonthlyAmount As Decimal = 0.0
      Dim couponQty = 0
      Dim CBRIndex = 0
      For Each cbr As SharedObjects.ClientBillingRecord In arCBR

        ' In partial mode the start is moved to the partial month, keeping the record's day of
        ' month. If that day does not exist in that month (for example day 31 in a 30-day month),
        ' the Date constructor throws and the last day of the month is used instead.
        If mPartial Then
          Dim sd As New Date
          Try
            sd = New Date(mPartialStartDate.Year, mPartialStartDate.Month, cbr.StartDate.Day)
          Catch ex As Exception
            sd = New Date(mPartialStartDate.Year, mPartialStartDate.Month, Date.DaysInMonth(mPartialStartDate.Year, mPartialStartDate.Month))
          End Try
          ' If the result falls before the partial start it moves one month later. A
          ' last-day-of-month date stays on the last day, so day 28 of a 28-day month becomes day
          ' 31 of the next month rather than day 28.
          If sd < mPartialStartDate Then
            Dim eom As Boolean = False
            If sd.Day = Date.DaysInMonth(sd.Year, sd.Month) Then eom = True
            sd = sd.AddMonths(1)
            If eom Then sd = New Date(sd.Year, sd.Month, Date.DaysInMonth(sd.Year, sd.Month))
          End If
          ' The adjusted date is stored back in the field, so the next record starts from this
          ' value.
          mPartialStartDate = sd
        End If

        'Get the perSF amount if needed
        If cbr.CalcType = -2 Then
          ' prvMonthlyAmount keeps its value across records and is only refreshed by CalcType -2
          ' records.
          prvMonthlyAmount = GeneratePerSFAmount(cbr, indexedBillingRecords)
        End If

        'get the number of coupons on the coupon LCB
        If cbr.CalcType = -1 Then
          ' The Dictionary indexer throws if the ID is missing; the outer Catch then turns that
          ' into erMsg and a False result.
          couponQty = couponTotals(iNull(cbr.BillingRecordID))
        End If

        ' Only rows not yet flagged "Used" are taken, in account-number order, so rows consumed by
        ' an earlier record or maintenance pass are not repeated.
        For Each CBRrow As DataRow In indexedBillingRecords(iNull(cbr.BillingRecordID, 1)).Where(Function(row As DataRow) row("Used") Is DBNull.Value).OrderBy(Function(row As DataRow) row("AccountNumber"))

          Dim lockboxCode As String = sNull(CBRrow("LockboxCode"))
          Dim foundRows() As DataRow
          ' When VPC rows match the group and TAcct, the last match's lockbox code replaces the
          ' row's own code. With no match, the row's code is kept.
          foundRows = mDS.Tables("VPC").Select("GroupID = " & iNull(CBRrow("GroupID"), 1) & " AND TAcctID = " & iNull(cbr.TAcctID, 1))
          For i = 0 To foundRows.Length - 1
            lockboxCode = sNull(foundRows(i)("LockboxCode"))
          Next

          '-----------------------------------------------------------------------------------------'
          'skip accounts paying by ACH unless they are included
          Dim foundACHRows = 0
          ' Accounts with an ACH row or a scheduled CynoVia payment are skipped unless ACH is
          ' included. Skipped rows are not marked used.
          If Not mIncludeACH Then
            ' A row counts as ACH if it has an ACH table entry or, failing that, matches a
            ' scheduled payment account.
            foundACHRows = mDS.Tables("ACH").Select("UnitAccountID = " & iNull(CBRrow("UnitAccountID"))).Length
            If foundACHRows = 0 Then foundACHRows = IIf(MatchWithCynoViaAccountNumbers(sNull(CBRrow("AccountNumber")), cbr.TAcctID, cbr.IsDefaultTAcctID, mCynoViaScheduledPayments), 1, 0)
          End If
          If foundACHRows > 0 Then Continue For
          '-----------------------------------------------------------------------------------------'

          Dim foundRow As New ArrayList
          Dim foundRowsColumn = 0

          'flag row as used
          Dim sAcct As String = GetAccountNumber(cbr.ClientID, bNull(CBRrow("RemoveTAcctExtension")), sNull(CBRrow("AccountNumber")), cbr.TAcctID)
          ' The row is flagged before its amount is built, so the maintenance pass below cannot
          ' pick it up again.
          CBRrow("Used") = "X"
          ' The account number fills the first two columns.
          foundRow.Add(sAcct)
          foundRow.Add(sAcct)
          foundRow.Add(iNull(CBRrow("ClientID")))

          Dim responsiblePartyName As String = ""
          Dim responsiblePartyInCareOf As String = sNull(CBRrow("InCareOf"))
          ' With double names, the second person becomes the in-care-of line instead of the row's
          ' InCareOf. An entity name takes priority over the first person's name.
          If bdoubleNames Then
            If sNull(CBRrow("Entity")) <> "" Then
              responsiblePartyName = sNull(CBRrow("Entity"))
            Else
              responsiblePartyName = sNull(CBRrow("FirstName1")) & " " & sNull(CBRrow("LastName1"))
            End If
            responsiblePartyInCareOf = sNull(CBRrow("FirstName2")) & " " & sNull(CBRrow("LastName2"))
          Else
            If sNull(CBRrow("DisplayName")) <> "" Then
              responsiblePartyName = sNull(CBRrow("DisplayName"))
            Else
              responsiblePartyName = sNull(CBRrow("FirstName1")) & " " & sNull(CBRrow("LastName1"))
            End If
            responsiblePartyInCareOf = sNull(CBRrow("InCareOf"))
          End If
          foundRow.Add(responsiblePartyName)

          Dim propertyUnit As String = ""
          propertyUnit = sNull(CBRrow("UnitUnitNumber"))
          foundRow.Add("RE: " & sNull(CBRrow("UnitAddress1")) & IIf(propertyUnit = "", "", " " & propertyUnit))
          foundRow.Add(responsiblePartyName)

          Dim Address1 As String = sNull(CBRrow("Address1"))
          Dim Address2 As String = sNull(CBRrow("Address2"))
          Dim City As String = sNull(CBRrow("City"))
          Dim State As String = sNull(CBRrow("State"))
          Dim ZipCode As String = sNull(CBRrow("ZipCode"))
          Dim Country As String = sNull(CBRrow("Country"))
          ' When both mailing lines are empty, the unit's own address is used and its unit number
          ' is appended. Otherwise the mailing unit number is appended to the mailing address.
          If Address1 = "" AndAlso Address2 = "" Then
            Address1 = sNull(CBRrow("UnitAddress1"))
            Address2 = sNull(CBRrow("UnitAddress2"))
            City = sNull(CBRrow("UnitCity"))
            State = sNull(CBRrow("UnitState"))
            ZipCode = sNull(CBRrow("UnitZipCode"))
            Country = sNull(CBRrow("UnitCountry"))
            If sNull(CBRrow("UnitUnitNumber")) <> "" Then
              Address1 &= " # " & sNull(CBRrow("UnitUnitNumber"))
            End If
          ElseIf sNull(CBRrow("UnitNumber")) <> "" Then
            Address1 &= " # " & sNull(CBRrow("UnitNumber"))
          End If
          foundRow.Add(responsiblePartyInCareOf)
          foundRow.Add(Address1)
          foundRow.Add(Address2)
          foundRow.Add(City & ", " & State & "  " & ZipCode)
          foundRow.Add(sNull(CBRrow("Email1")))
          foundRow.Add("")

          foundRow.Add(sNull(CBRrow("MgmtCoID")))
          foundRow.Add(lockboxCode)

          ' Example for CalcType -1: Amount 300 with 12 coupons gives 25 before RoundCurrency.
          ' Example for a positive CalcType: Amount 200 with PercentValue 15 gives 30.00.
          Dim decBillingAmt As Decimal = Nothing
          'one calc (flat rate, config value)
          If cbr.CalcType = 0 Then
            decBillingAmt = RoundCurrency(cbr.Rounding, Math.Round(cbr.Amount, 2))
            'divide (entry value, coupon quantity)
          ElseIf cbr.CalcType = -1 Then
            ' A coupon count of zero is treated as 1, so the whole amount goes on one coupon.
            decBillingAmt = RoundCurrency(cbr.Rounding, cbr.Amount / IIf(couponQty = 0, 1, couponQty))
            'per SQFT
          ElseIf cbr.CalcType = -2 Then
            decBillingAmt = RoundCurrency(cbr.Rounding, CDec(prvMonthlyAmount * iNull(CBRrow("BillableSQFT"))))
            'perSF
          ElseIf cbr.CalcType = -3 Then
            decBillingAmt = RoundCurrency(cbr.Rounding, CDec(cbr.Amount * decNull(CBRrow("BillingValue"))))
            'percent of maint (percent*maint amt)
          ElseIf cbr.CalcType > 0 Then
            decBillingAmt = RoundCurrency(cbr.Rounding, CDec(Math.Round(cbr.Amount * (decNull(CBRrow("PercentValue")) / 100), 2)))
          End If

          'go back and add any maint items
          For additionalCBRIndex = CBRIndex To arCBR.Count - 1
            Dim cbr2 As SharedObjects.ClientBillingRecord = arCBR(additionalCBRIndex)

            'following should match the maintenance rows for the first pass
            'adding the flat fee to all of the maint amount (could be just one)
            If cbr.BillingRecordIDs.Contains(cbr2.BillingRecordID) Then
              Dim maintAmount As Decimal = Nothing

              Dim maintQty = 0
              Dim maintMonthlyAmount As Decimal = 0.0
              'Get the perSF amount if needed
              If cbr2.CalcType = -2 Then
                maintMonthlyAmount = GeneratePerSFAmount(cbr2, indexedBillingRecords)
              End If

              'get the number of maint coupons on the coupon LCB
              If cbr2.CalcType = -1 Then
                maintQty = couponTotals(iNull(cbr.BillingRecordID))
              End If

              ' Every unused row of a linked maintenance record is added to this coupon's amount
              ' and flagged "Used", so those rows produce no coupon of their own.
              For Each currentRow As DataRow In indexedBillingRecords(iNull(cbr2.BillingRecordID, 1)).Where(Function(row As DataRow) row("Used") Is DBNull.Value).OrderBy(Function(row As DataRow) row("AccountNumber"))
                If cbr2.CalcType = 0 Then
                  ' flat fee rate
                  maintAmount = cbr2.Amount
                ElseIf cbr2.CalcType = -1 Then
                  maintAmount = RoundCurrency(cbr2.Rounding, cbr2.Amount / IIf(maintQty = 0, 1, maintQty))
                ElseIf cbr2.CalcType = -2 Then
                  ' flat rate for the property divided amount for each unit (property all SF total * rate per SF)
                  maintAmount = RoundCurrency(cbr2.Rounding, maintMonthlyAmount * iNull(CBRrow("BillableSQFT")))
                ElseIf cbr2.CalcType = -3 Then
                  ' rate per sf * this unit specific SF
                  maintAmount = RoundCurrency(cbr2.Rounding, CDec(cbr2.Amount * decNull(CBRrow("BillingValue"))))
                ElseIf cbr2.CalcType > 0 Then
                  maintAmount = RoundCurrency(cbr2.Rounding, Math.Round(cbr2.Amount * (decNull(currentRow("PercentValue")) / 100), 2))
                End If

                currentRow("Used") = "X"

                decBillingAmt += maintAmount
              Next
            End If
          Next

          'Late Fee----------------------------------------------------------------------------
          Dim lateDays As Integer = iNull(CBRrow("StatementLateDays"))
          Dim lateFeeFlat As Decimal = decNull(CBRrow("StatementLateFee"))
          Dim lateFeePercent As Decimal = decNull(CBRrow("LateFeePercentage"))
          If lateDays = 0 Then
            lateDays = Globals.gMgmtCo.DefaultStatementLateDay
            lateFeeFlat = Globals.gMgmtCo.DefaultStatementFixedLateFee
            lateFeePercent = Globals.gMgmtCo.DefaultStatementPercentageLateFee
          End If
          'If we have a percentage, then calculate the percent
          If lateFeePercent > 0 Then
            ' A percentage replaces the flat fee and is applied to the full amount including
            ' maintenance. For example, 250.00 at 5 percent gives 12.50.
            lateFeeFlat = Math.Round(decBillingAmt * (lateFeePercent / 100), 2)
          End If
          foundRow.Add(decBillingAmt) 'Amount
          foundRow.Add(lateFeeFlat) 'Late Fee
          ' Records the position of the coupon date placeholder; the due date sits in the next
          ' column. Both are filled in per period below.
          foundRowsColumn = foundRow.Count
          foundRow.Add("") 'Coupon Date+++++++++++++++++++++++ set this later
          foundRow.Add("") 'Due Date+++++++++++++++++++++++++ set this later

          Dim ScanLinePayer As String = ""
          ' Errors here are ignored, so the payer stays empty when the r_ fields cannot be read.
          Try
            ScanLinePayer = sNull(CBRrow("r_Entity"))
            If ScanLinePayer = "" Then ScanLinePayer = sNull(CBRrow("r_DisplayName"))
          Catch ex As Exception
          End Try

          Dim sCouponOCR As String = ""
          ' The scan line is built once per row using today's date for both date arguments, so
          ' every period line for this row carries the same scan line.
          sCouponOCR = SharedObjects.Functions.BuildOCRLine(sNull(CBRrow("MgmtCoID")),
            sNull(CBRrow("ClientCode")),
            lockboxCode,
            sAcct,
            sNull(CBRrow("LastName1")),
            sNull(CBRrow("FirstName1")),
            ScanLinePayer,
            decBillingAmt,
            lateFeeFlat,
            Date.Today,
            Date.Today,
            iNull(CBRrow("ScanLineType")))
          foundRow.Add(sCouponOCR)

          foundRow.Add(sNull(CBRrow("LegalName")))

          foundRow.Add(sNull(CBRrow("OfficialAddress1")))
          foundRow.Add(sNull(CBRrow("OfficialAddress2")))
          foundRow.Add(sNull(CBRrow("OfficialAddress3")))
          foundRow.Add("")
          foundRow.Add(IIf(sNull(CBRrow("OfficialCity")) <> "", sNull(CBRrow("OfficialCity")) & ", " & sNull(CBRrow("OfficialState")) & "  " & sNull(CBRrow("OfficialZip")), ""))
          foundRow.Add(sNull(CBRrow("OfficialPhone")))
          foundRow.Add(sNull(CBRrow("OfficialFax")))

          foundRow.Add(sNull(CBRrow("RemitAddress1")))
          foundRow.Add(sNull(CBRrow("RemitAddress2")))
          foundRow.Add("")
          foundRow.Add("")
          foundRow.Add(IIf(sNull(CBRrow("RemitCity")) <> "", sNull(CBRrow("RemitCity")) & ", " & sNull(CBRrow("RemitState")) & "  " & sNull(CBRrow("RemitZip")), ""))

          foundRow.Add(sNull(CBRrow("OfficialAddress1")))
          foundRow.Add(sNull(CBRrow("OfficialAddress2")))
          foundRow.Add(sNull(CBRrow("OfficialAddress3")))
          foundRow.Add("")
          foundRow.Add(IIf(sNull(CBRrow("OfficialCity")) <> "", sNull(CBRrow("OfficialCity")) & ", " & sNull(CBRrow("OfficialState")) & "  " & sNull(CBRrow("OfficialZip")), ""))

          'start Date
          Dim dateStart As Date = cbr.StartDate
          ' The stop date is exclusive, one day after EndDate. In partial mode both ends are
          ' narrowed to the partial window.
          Dim dateStop As Date = cbr.EndDate.AddDays(1)

          If mPartial Then
            If mPartialStartDate > dateStart Then dateStart = mPartialStartDate
            If mPartialEndDate < dateStop Then dateStop = mPartialEndDate.AddDays(1)
          End If

          ' Writes one line per period. For example, a monthly record spanning three months writes
          ' three lines. The due date uses the row's StatementLateDays as read, not the defaulted
          ' value used for the fee.
          While dateStart < dateStop
            foundRow(foundRowsColumn) = FormatPaddedDate(dateStart)
            foundRow(foundRowsColumn + 1) = FormatPaddedDate(dateStart.AddDays(iNull(CBRrow("StatementLateDays"))))


            Dim rowString As String = ""
            Dim columnCounter As Integer = 0
            ' Each column is formatted through appendItem and joined with commas, with no comma
            ' after the last column. Decimal values are converted to strings by the For Each.
            For Each row As String In foundRow
              rowString &= (appendItem(row) & IIf(columnCounter < foundRow.Count - 1, ",", ""))
              columnCounter += 1
            Next
            sw.WriteLine(rowString)

            ' The period step is 12, 1, 3 or 6 months according to the record's frequency.
            Select Case cbr.Frequency
              Case AlmeVo.Enums.Frequencies.Annually
                dateStart = dateStart.AddMonths(12)
              Case AlmeVo.Enums.Frequencies.Monthly
                dateStart = dateStart.AddMonths(1)
              Case AlmeVo.Enums.Frequencies.Quarterly
                dateStart = dateStart.AddMonths(3)
              Case AlmeVo.Enums.Frequencies.SemiAnnually
                dateStart = dateStart.AddMonths(6)
            End Select
          End While
        Next
        ' Advances the index so the next record's maintenance scan starts at its own position in
        ' arCBR.
        CBRIndex += 1
      Next
      ' The stream is only flushed here; the caller keeps ownership of the writer.
      sw.Flush()

    Catch ex As Exception
      ' Any failure stops the whole file and leaves the message in erMsg. Lines already written
      ' stay in the stream.
      erMsg = ex.Message
      Return False
    End Try

    Return True
  End Function

End Class
