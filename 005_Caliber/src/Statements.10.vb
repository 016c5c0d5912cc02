' Builds the fields of one statement record for a single unit account, tenant account and contact,
' reading their rows from the TransactionData table of the given DataSet. The function finds the
' matching rows and skips the statement early when their amounts net to zero. When there are more
' than 24 detail rows, it folds the oldest charges into a previous balance to bring the count down
' toward 24. It then walks the remaining rows in SortOrder and Date order to build transaction
' lines and running totals. Header fields, totals, an optional QR link and one text line per
' transaction go into arFileItems in a fixed positional order, while bAddStatement, iCount and
' eMsg report the outcome through ByRef arguments.
Imports APClasses

Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports SharedObjects
Imports CaliberData.EncryptionLibrary

Partial Public Class Statements


    ''' <summary>
    ''' Returns False only when an exception is caught, with its message in eMsg. It returns True
    ''' otherwise, even when no row matches and arFileItems is left as it was passed in.
    ''' </summary>
    Public Function PrintStatementByPeriodForSouthDataQrCodeOutput(ByVal bDoubleNames As Boolean, ByVal CurBank As Bank, ByVal SDINumber As String, ByVal MailCode As String, _
                                              ByVal iClientID As Integer, _
                                              ByVal RemitAddress1 As String, ByVal RemitAddress2 As String, _
                                              ByVal RemitCity As String, ByVal RemitState As String, ByVal RemitZip As String, _
                                              ByVal UnitAccountID As Integer, _
                                              ByVal prevDate As Date, ByVal curDate As Date, ByVal dueDate As Date, _
                                              ByVal DaysLateForFeeCharge As Integer, _
                                              ByVal LateAmountFixed As Decimal, ByVal LateAmountPercentage As Decimal, _
                                              ByVal ZeroBalanceStatements As Boolean, ByRef iCount As Integer, _
                                              ByVal sClientNoteString As String, ByVal sMgmtCoNote As String, _
                                              ByVal TAcctID As Integer, _
                                              ByVal ds As DataSet, _
                                              ByRef arFileItems As ArrayList, _
                                              ByRef bAddStatement As Boolean, ByVal ContactID As Integer, _
                                              ByVal dMin As Decimal, ByVal dMax As Decimal, ByVal bLimit As Boolean, _
                                              ByVal pPrintAsInvoice As Boolean, ByRef eMsg As String, ByVal qrRequest As List(Of QRRequest), bIsAchAccount As Boolean) As Boolean


        Try
            Dim dr As DataRow = Nothing

            ' Starts by keeping the statement; the zero-balance, zero-amount-due and min/max
            ' checks below are the only places that clear it.
            bAddStatement = True

            If ds.Tables("TransactionData") IsNot Nothing Then
                Dim foundRows() As DataRow
                foundRows = ds.Tables("TransactionData").Select("UnitAccountID = " & iNull(UnitAccountID, 1, True) & " AND TAcctID = " & iNull(TAcctID, 1, True) & "AND ContactID = " & iNull(ContactID, 1, True))

                ' The loop exits on its first pass, so dr ends up as the first matching row, or
                ' stays Nothing when none match, which skips the whole statement body below.
                For Each dr In foundRows
                    Exit For
                Next
            End If

            Dim ComputedBalance As Decimal = 0

            Dim foundBalanceRows() As DataRow
            ' The balance test sums Amount over every matching row whatever its SortOrder, so it
            ' can differ from AmtDue, which drops SortOrder 3 rows and, in invoice mode, uses
            ' OpenAmount.
            foundBalanceRows = ds.Tables("TransactionData").Select("UnitAccountID = " & iNull(UnitAccountID, 1, True) & " AND TAcctID = " & iNull(TAcctID, 1, True) & "AND ContactID = " & iNull(ContactID, 1, True))
            For Each bal As DataRow In foundBalanceRows
                ComputedBalance += decNull(bal("Amount"), 0, True)
            Next


            ' This early exit returns before iCount is incremented and leaves arFileItems
            ' untouched; rows of 100 and -100 net to 0 and end here unless ZeroBalanceStatements
            ' is set.
            If ComputedBalance = 0 And ZeroBalanceStatements = False Then
                bAddStatement = False
                Return True
            End If



            ' Due dates on or before 1/1/2001 are replaced with today's date before being used for
            ' the late-fee date and the due-date field.
            If dueDate <= #1/1/2001# Then
                dueDate = Today()
            End If

            Dim LateFeeDate As String = GetLateDate(dueDate, DaysLateForFeeCharge)

            If dr IsNot Nothing Then

                Dim ClientName1, ClientName2 As String
                ClientName1 = ""
                ClientName2 = ""
                ' With bDoubleNames the second line is the second person's first and last names;
                ' otherwise an entity name still wins, a non-empty r_DisplayName overrides first
                ' plus last, and the second line is r_InCareOf.
                If bDoubleNames = True Then
                    If sNull(dr.Item("r_Entity"), 0, True) <> "" Then
                        ClientName1 = sNull(dr.Item("r_entity"), 0, True)
                    Else
                        ClientName1 = sNull(dr.Item("r_FirstName"), 0, True) & " " & sNull(dr.Item("r_LastName"), 0, True)
                    End If

                    ClientName2 = sNull(dr.Item("r_FirstName2"), 0, True) & " " & sNull(dr.Item("r_LastName2"), 0, True)

                Else
                    If sNull(dr.Item("r_Entity"), 0, True) <> "" Then
                        ClientName1 = sNull(dr.Item("r_entity"), 0, True)
                    Else
                        ClientName1 = sNull(dr.Item("r_FirstName"), 0, True) & " " & sNull(dr.Item("r_LastName"), 0, True)
                        If sNull(dr.Item("r_DisplayName"), 0, True) <> "" Then
                            ClientName1 = sNull(dr.Item("r_DisplayName"), 0, True)
                        End If
                    End If

                    ClientName2 = sNull(dr.Item("r_InCareOf"), 0, True)
                End If

                Dim sAcct As String = GetAccountNumber(iClientID, CurBank, sNull(dr.Item("AccountNumber"), 0, True), TAcctID, False)
                Dim transactionDate = curDate
                Dim AmtDue As Decimal = 0
                Dim arTransactions As New ArrayList

                Dim dtmPrevDate As Date = prevDate

                Dim TransCount As Integer = 0
                Dim CombinedAmount As Decimal = 0


                ' Combined marks rows folded into the previous balance; rows marked "X" stay
                ' marked in ds after this call, and the Combined IS NULL select below leaves them
                ' out.
                If ds.Tables("TransactionData").Columns.Contains("Combined") = False Then
                    ds.Tables("TransactionData").Columns.Add("Combined", GetType(System.String))
                End If

                TransCount = ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1, True) & " AND TAcctID = " & iNull(TAcctID, 1, True) & " AND UnitAccountID = " & iNull(UnitAccountID, 1, True) & " AND SortOrder <> 3", "SortOrder").Length

                ' Above 24, SortOrder 1 rows are taken out of the count and the earliest SortOrder
                ' 2 rows are folded one at a time until it is 24 or less. Example: 30 counted rows
                ' with one SortOrder 1 row give 29, so five SortOrder 2 rows are folded and 24
                ' remain.
                If TransCount > 24 Then
                    Dim beginningBalanceprevDatem As Decimal = 0

                    Dim foundEarlierChargeRows() As DataRow
                    foundEarlierChargeRows = ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1, True) & " AND TAcctID = " & iNull(TAcctID, 1, True) & " AND UnitAccountID = " & iNull(UnitAccountID, 1, True) & " AND SortOrder = 1", "SortOrder")

                    For Each priorCharge As DataRow In foundEarlierChargeRows
                        beginningBalanceprevDatem = decNull(priorCharge.Item("Amount"), 0, True)
                        TransCount -= 1
                    Next

                    Dim foundLaterRows() As DataRow
                    foundLaterRows = ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1, True) & " AND TAcctID = " & iNull(TAcctID, 1, True) & " AND UnitAccountID = " & iNull(UnitAccountID, 1, True) & " AND SortOrder = 2", "Date")
                    For Each charge_additional As DataRow In foundLaterRows
                        beginningBalanceprevDatem += decNull(charge_additional.Item("Amount"), 0, True)
                        ' In invoice mode the folded amount is OpenAmount, matching how SortOrder
                        ' 2 rows are summed below.
                        CombinedAmount += If(pPrintAsInvoice, decNull(charge_additional.Item("OpenAmount"), 0, True), decNull(charge_additional.Item("Amount"), 0, True))
                        TransCount -= 1
                        charge_additional.Item("Combined") = "X"
                        ' dtmPrevDate moves to the latest folded date, so the Previous Balance
                        ' line is dated no earlier than anything it absorbed.
                        If dNull(charge_additional.Item("Date"), 0, True) > dtmPrevDate Then
                            dtmPrevDate = dNull(charge_additional.Item("Date"), 0, True)
                        End If
                        If TransCount <= 24 Then
                            Exit For
                        End If
                    Next
                End If

                Dim BeginningBalancePayments As Decimal = 0
                Dim amtCharges As Decimal = 0
                Dim amtCredits As Decimal = 0
                ' AmtDue starts from the folded amount so it still counts in invoice mode, where
                ' no previous-balance line is written.
                AmtDue = CombinedAmount

                ' Sorting by SortOrder first puts SortOrder 1 rows ahead, so the opening balance
                ' is set before charges and payments are added to it.
                Dim foundRowsTransactionItem() As DataRow = ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1, True) & " AND TAcctID = " & iNull(TAcctID, 1, True) & " AND UnitAccountID = " & iNull(UnitAccountID, 1, True) & " AND Combined IS NULL", "SortOrder, Date")

                ' This loop reuses dr, so when it reads any row, dr afterwards holds the last one
                ' and the address fields below come from that row.
                For Each dr In foundRowsTransactionItem

                    Dim ti As TransactionItem = Nothing

                    Dim bValid As Boolean = False

                    ' Rows with any other SortOrder, including 3, add no line and leave AmtDue
                    ' unchanged.
                    Select Case iNull(dr("SortOrder"), 0, True)
                        Case 1
                            bValid = True
                            ' In invoice mode there is no previous-balance line, so AmtDue starts
                            ' at the combined open amounts and only open amounts are summed.
                            If pPrintAsInvoice = False Then
                                ' AmtDue is assigned, not added, so with several SortOrder 1 rows
                                ' the last one sets the balance and each adds its own line. An
                                ' Amount of 200 with 50 folded gives a 250 opening balance.
                                AmtDue = decNull(dr("Amount"), 0, True) + CombinedAmount
                                ti = New TransactionItem
                                ti.TransactionDate = dtmPrevDate
                                ti.Amount = AmtDue
                                ti.Description = "Previous Balance"
                                ti.LineType = ""
                                ti.RunningBalance = AmtDue
                                BeginningBalancePayments = AmtDue
                                arTransactions.Add(ti)
                            End If
                        Case 2
                            ' Outside invoice mode, from a 250 opening a 40 charge makes 290 and a
                            ' -90 payment makes 200, each line carrying that running balance.
                            Dim tmp As Decimal = IIf(pPrintAsInvoice, decNull(dr("OpenAmount"), 0, True), decNull(dr("Amount"), 0, True))
                            AmtDue = AmtDue + tmp
                            ti = New TransactionItem
                            ti.TransactionDate = dNull(dr("Date"), 0, True)
                            ti.Amount = tmp
                            ti.Description = ClearStringOfSpecialChars(sNull(dr("Description"), 0, True))
                            ti.RunningBalance = AmtDue

                            ' Zero amounts get no line type and are not listed; negative amounts
                            ' still lower AmtDue and amtCredits in invoice mode but are listed
                            ' only outside it.
                            If tmp > 0 Then
                                ti.LineType = "CHARGE"
                                bValid = True
                                amtCharges = amtCharges + tmp
                            ElseIf tmp < 0 Then
                                ti.LineType = "PAYMENT"
                                bValid = Not pPrintAsInvoice
                                amtCredits = amtCredits + tmp
                            End If

                            If bValid And ti IsNot Nothing Then
                                arTransactions.Add(ti)
                            End If

                    End Select
                Next

                ' arFileItems is replaced with a positional list, so readers depend on this exact
                ' order: header fields, amount due, due date, mail code, totals, ACH and QR slots,
                ' property line, statement date, then transaction lines.
                arFileItems = New ArrayList
                arFileItems.Add(SDINumber)
                arFileItems.Add(sAcct)
                arFileItems.Add(ClientName1)
                arFileItems.Add(ClientName2)
                ' The unit number is appended after a space only when it is non-empty.
                arFileItems.Add(sNull(dr.Item("r_Address1"), 0, True) & IIf(sNull(dr.Item("r_UnitNumber"), 0, True) = "", "", " " & sNull(dr.Item("r_UnitNumber"), 0, True)))
                arFileItems.Add(sNull(dr.Item("r_Address2"), 0, True))
                arFileItems.Add(sNull(dr.Item("r_City"), 0, True) & ", " & sNull(dr.Item("r_State"), 0, True) & "  " & sNull(dr.Item("r_ZipCode"), 0, True))
                arFileItems.Add("M")
                arFileItems.Add("1")
                arFileItems.Add(1)
                arFileItems.Add(AmtDue)
                arFileItems.Add(dueDate)
                arFileItems.Add(MailCode)

                arFileItems.Add("C")
                ' Credits are the sum of negative amounts, so this slot is zero or negative; these
                ' totals are rounded to two decimals, while the amount due written above is not.
                arFileItems.Add(Math.Round(amtCredits, 2))
                arFileItems.Add(Math.Round(amtCharges, 2))
                ' BeginningBalancePayments is the previous-balance amount, which stays 0 in
                ' invoice mode; the same value is written again after the property line.
                arFileItems.Add(Math.Round(BeginningBalancePayments, 2))
                arFileItems.Add("")

                ' ACH accounts get the text ACH here and never receive a QR link in the next slot.
                arFileItems.Add(IIf(bIsAchAccount, "ACH", String.Empty))

                ' The QR flag is read from the first row of the whole table, not from this
                ' account's rows, and compared as lower-case text.
                If ds.Tables("TransactionData").Rows(0)!IncludeQRCodeStatements.ToString.ToLower = "true" AndAlso bIsAchAccount = False Then
                    ' With no entry in qrRequest for the client and this account number, the
                    ' slot stays empty.
                    arFileItems.Add(qrRequest.FirstOrDefault(Function(q) q.ClientID = iClientID)?.Accounts.FirstOrDefault(Function(q) q.AccountNumber = sAcct)?.QrUrl)
                Else
                    arFileItems.Add(String.Empty)
                End If

                arFileItems.Add("")
                arFileItems.Add("")

                ' The property line uses the u_ columns, with " # " before the unit number only
                ' when one exists.
                arFileItems.Add("RE: " & sNull(dr.Item("u_Address1"), 0, True) & IIf(sNull(dr.Item("u_UnitNumber"), 0, True) = "", "", " # " & sNull(dr.Item("u_UnitNumber"), 0, True)))
                arFileItems.Add(Math.Round(BeginningBalancePayments, 2))
                arFileItems.Add("")
                ' The statement date is curDate in the current culture's short date format.
                arFileItems.Add(transactionDate.ToShortDateString)

                For Each tx As TransactionItem In arTransactions
                    Dim Line As String
                    Line = ""
                    ' Each line joins the date, the description and the dollar-formatted amount,
                    ' passed with widths 10, 50 and 12 and separated by 3 and 4 spaces.
                    Line &= SharedObjects.Functions.PadValueRightSpace(tx.TransactionDate.ToShortDateString, 10) & "   "
                    Line &= SharedObjects.Functions.PadValueRightSpace(tx.Description, 50) & "    "
                    Line &= SharedObjects.Functions.PadValueLeftSpace(Functions.FormatCurrency(tx.Amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), 12)
                    arFileItems.Add(Line)
                Next

                ' Suppression here still lets the call count in iCount, unlike the early
                ' zero-balance exit, and leaves arFileItems filled.
                If AmtDue = 0 And ZeroBalanceStatements = False Then
                    bAddStatement = False
                End If

                If bLimit Then
                    ' Both bounds are inclusive: with dMin 10 and dMax 500, amounts of 10 and 500
                    ' are kept and 9.99 is dropped.
                    If (AmtDue < dMin) Or (AmtDue > dMax) Then
                        bAddStatement = False
                    End If
                End If

            End If

        Catch ex As Exception
            ' An exception skips the iCount increment, and arFileItems may already be partly
            ' filled.
            eMsg = ex.Message
            Return False
        End Try

        ' Also reached with nothing written when no row matched and ZeroBalanceStatements is set.
        iCount += 1

        Return True

    End Function

End Class
