' Builds one account's statement record for the advanced optimal output format and reports through
' ByRef lists whether the statement should be printed. Rows for the unit, trust account and
' contact are read from the caller's TransactionData table, PriorAmounts table and PCS table, plus
' a posting-code lookup that is fetched once and handed back to the caller for reuse. When the
' account has many rows, older SortOrder 2 rows are folded into one carried amount, so the listing
' stays short while the total stays whole. The header, address and amount fields are appended to
' arFileItems in a fixed order, detail and summary lines go to arTransactions, and QR lookup
' requests are grouped per client in pQRRequests.
Imports System.Data.SqlClient

Imports Caliber.Common_Objects
Imports System.IO

Imports AlmeVo
Imports Caliber.Common_Objects.Constants
Imports Caliber.AP.MemoEnumerations

Imports CaliberData
Imports SharedObjects
Imports Caliber.BelteLin
Imports System.Reflection

Partial Public Class Statements
    Public Function PrintStatementByPeriodForAdvancedOptimalOutput(bDoubleNames As Boolean, CurBank As Common_Objects.Bank, ClientCode As String, iClientID As Integer,
                              RemitAddress1 As String, RemitAddress2 As String, RemitCity As String, RemitState As String, RemitZip As String,
                              UnitAccountID As Integer, prevDate As Date, curDate As Date, dueDate As Date,
                              DaysLateForFeeCharge As Integer,
                              LateAmountFixed As Decimal, LateAmountPercentage As Decimal,
                              ZeroBalanceStatements As Boolean, ByRef iCount As Integer,
                              sClientNoteString As String, sMgmtCoNote As String, TAcctID As Integer, ds As DataSet,
                              ByRef arFileItems As ArrayList, ByRef arTransactions As ArrayList,
                              ByRef arMessages As ArrayList, ByRef bAddStatement As Boolean, ContactID As Integer,
                              dMin As Decimal, dMax As Decimal, bLimit As Boolean, ByRef dsTacctLockboxCode As DataSet, ByRef eMsg As String, ByRef pQRRequests As List(Of QRRequest), bIsACHAccount As Boolean, pPrintAsInvoice As Boolean, Optional ByVal supportQRCodeURL As Boolean = False) As Boolean
        ' Every argument, ByRef ones included, is handed to the timing logger as it stands on
        ' entry; the matching Log call in the Finally block closes the timing on every exit path,
        ' including the early Returns.
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AR.Statements.Generation",
                                              New Object() {bDoubleNames, CurBank, ClientCode, iClientID, RemitAddress1, RemitAddress2, RemitCity, RemitState, RemitZip,
                                                            UnitAccountID, prevDate, curDate, dueDate, DaysLateForFeeCharge, LateAmountFixed, LateAmountPercentage,
                                                            ZeroBalanceStatements, iCount, sClientNoteString, sMgmtCoNote, TAcctID, ds, arFileItems, arTransactions,
                                                            arMessages, bAddStatement, ContactID, dMin, dMax, bLimit, dsTacctLockboxCode, eMsg, pQRRequests,
                                                            bIsACHAccount, pPrintAsInvoice, supportQRCodeURL}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Try
            Dim bSuccess As Boolean
            Dim sSQL As String
            'retrieve unit info
            bSuccess = False
            sSQL = ""
            Try

                Dim drUnit As DataRow = Nothing
                bAddStatement = True
                ' The lookup is loaded only when the caller passes Nothing, and because the
                ' DataSet is ByRef, the caller gets the filled set back and later calls skip the
                ' query.
                If dsTacctLockboxCode Is Nothing Then
                    sSQL = "EXEC [GetValidationPostingCodesWithGroupAndTAcct]"

                    dsTacctLockboxCode = New DataSet
                    If Not DT.SelectFill(sSQL, "TAPC", dsTacctLockboxCode, eMsg) = True Then
                        Return False
                    End If
                End If

                'note this should be zero or one
                If Not ds.Tables("TransactionData") Is Nothing Then
                    ' Only the first matching row is kept as the unit's header row; if none
                    ' matches, drUnit stays Nothing and no file items are composed further down.
                    Dim Rows As DataRow() = ds.Tables("TransactionData").Select("UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1) & "AND ContactID = " & xNullFunctions.iNull(ContactID, 1))
                    For i As Integer = 0 To Rows.Length - 1
                        drUnit = Rows(i)
                        Exit For

                    Next

                End If

                Dim decTotalBalance As Decimal = 0

                'get the current BALANCE
                Dim rowCurrBalances As DataRow()
                ' This early balance sums every matching row, whatever its SortOrder, so rows that
                ' the later running total ignores still count toward the zero-balance skip here.
                rowCurrBalances = ds.Tables("TransactionData").Select("UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1) & "AND ContactID = " & xNullFunctions.iNull(ContactID, 1))
                For Each trow As DataRow In rowCurrBalances
                    decTotalBalance += xNullFunctions.decNull(trow("Amount"))
                Next

                'skip this one if balance = 0 and we do not allow zero?
                If decTotalBalance = 0 And Not ZeroBalanceStatements Then
                    'do not add an arFileItems
                    bAddStatement = False
                    ' The statement is skipped here before iCount is raised, so a zero balance
                    ' does not count toward the caller's tally.
                    Return True ' dont add a statement
                End If


                Dim LateDate As Date
                LateDate = GetLateDate(dueDate, DaysLateForFeeCharge)

                Dim arPCStrings As New ArrayList

                'build the file
                If Not drUnit Is Nothing Then


                    Dim LockboxCode As String = ""

                    ' When several lookup rows match the trust account and the unit's group, the
                    ' loop keeps the last one's code; with no match the code stays an empty
                    ' string.
                    Dim PCS As DataRow() = dsTacctLockboxCode.Tables("TAPC").Select("TAcctID = " & xNullFunctions.iNull(TAcctID, 1) & " AND GroupID = " & xNullFunctions.iNull(drUnit("GroupID")))
                    For ipc As Integer = 0 To PCS.Length - 1
                        LockboxCode = xNullFunctions.sNull(PCS(ipc)("LockboxCode"))
                    Next

                    Dim sDestinationName As String = ""
                    Dim s2ndDestinationName As String = ""

                    'if bDoubleNames we use the ownerlastname... if not entity
                    If bDoubleNames Then
                        If Not xNullFunctions.sNull(drUnit("r_Entity")) = "" Then

                            sDestinationName = xNullFunctions.sNull(drUnit("r_entity"))

                        Else

                            sDestinationName = xNullFunctions.sNull(drUnit("r_FirstName")) & " " & xNullFunctions.sNull(drUnit("r_LastName"))

                        End If

                        s2ndDestinationName = xNullFunctions.sNull(drUnit("r_FirstName2")) & " " & xNullFunctions.sNull(drUnit("r_LastName2"))
                    Else

                        If Not xNullFunctions.sNull(drUnit("r_Entity")) = "" Then
                            If xNullFunctions.sNull(drUnit("r_DisplayName")) = "" Then

                                sDestinationName = xNullFunctions.sNull(drUnit("r_entity"))
                            Else
                                sDestinationName = xNullFunctions.sNull(drUnit("r_DisplayName"))

                            End If

                        Else

                            sDestinationName = xNullFunctions.sNull(drUnit("r_DisplayName"))

                        End If
                        s2ndDestinationName = xNullFunctions.sNull(drUnit("r_InCareOf"))
                    End If


                    'statement branch id
                    Dim iClientBranchID As Integer = iClientID

                    'compose the arfileitems
                    arFileItems = New ArrayList

                    ' arFileItems is positional, so the order of every Add in this block matters:
                    ' inserting or removing an entry shifts every later field by one.
                    arFileItems.Add(curDate.ToShortDateString)
                    arFileItems.Add(prevDate.ToShortDateString)
                    arFileItems.Add(curDate.ToShortDateString)
                    arFileItems.Add("")

                    'batchID = BillingLockbox
                    'changed to lockbox.code per lockdown testing
                    arFileItems.Add(LockboxCode)

                    arFileItems.Add(iClientBranchID)

                    arFileItems.Add(xNullFunctions.sNull(drUnit("AccountNumber")))
                    arFileItems.Add(xNullFunctions.sNull(drUnit("AccountNumber")))
                    arFileItems.Add(xNullFunctions.sNull(drUnit("u_UnitNumber")))
                    arFileItems.Add(xNullFunctions.iNull(drUnit("UnitAccountID")))
                    arFileItems.Add(CurBank.MgmtCoID) 'pass mgmtcoID for effective date lookup use (52)

                    Dim decAmount As Decimal = 0
                    Dim decFoldedTotal As Decimal = 0
                    arTransactions = New ArrayList

                    ' datMostRecent starts at the previous statement date and only moves forward
                    ' when a folded row is newer; it later becomes the beginning-balance date
                    ' shown on the statement.
                    Dim datMostRecent As Date = prevDate

                    'determine if we need to condense numbers instead of showing each and every transaction
                    Dim iTransactionCount As Integer = 0

                    ' The Combined column is added to the shared TransactionData table and stays
                    ' there, along with any "X" marks, for later calls that use the same DataSet.
                    If Not ds.Tables("TransactionData").Columns.Contains("Combined") Then
                        ds.Tables("TransactionData").Columns.Add("Combined", GetType(String))
                    End If

                    ' SortOrder 3 rows are left out of this count, so only previous-balance and
                    ' transaction rows decide whether folding starts.
                    iTransactionCount = ds.Tables("TransactionData").Select("ContactID = " & xNullFunctions.iNull(ContactID, 1) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1) & " AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1) & " AND SortOrder <> 3", "SortOrder").Length
                    ' Folding works oldest first through SortOrder 2 rows and stops once the
                    ' remaining count reaches 20. For example, with 100 counted rows, 80 rows are
                    ' folded, provided that many exist, and about 20 are left to list
                    ' individually.
                    If iTransactionCount > 90 Then
                        Dim decCreditTotal As Decimal = 0
                        Dim rowDebits As DataRow() = ds.Tables("TransactionData").Select("ContactID = " & xNullFunctions.iNull(ContactID, 1) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1) & " AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1) & " AND SortOrder <> 1", "SortOrder")
                        For Each trow As DataRow In rowDebits
                            decCreditTotal += xNullFunctions.decNull(trow("Amount"))
                        Next

                        Dim rowFinanceCharges As DataRow() = ds.Tables("TransactionData").Select("ContactID = " & xNullFunctions.iNull(ContactID, 1) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1) & " AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1) & " AND SortOrder = 2", "Date")
                        For Each trow As DataRow In rowFinanceCharges
                            decCreditTotal += xNullFunctions.decNull(trow("Amount"))
                            ' In invoice mode the open amount is folded rather than the full
                            ' amount, matching how listed rows are valued in the loop below.
                            decFoldedTotal += IIf(pPrintAsInvoice, xNullFunctions.decNull(trow("OpenAmount")), xNullFunctions.decNull(trow("Amount")))
                            iTransactionCount -= 1

                            ' Marking the row makes the later "Combined IS NULL" filter skip it,
                            ' so its value reaches the total only through decFoldedTotal and is
                            ' never counted twice.
                            trow("Combined") = "X"


                            If xNullFunctions.dNull(trow("Date")) > datMostRecent Then
                                datMostRecent = xNullFunctions.dNull(trow("Date"))
                            End If
                            'only load first 20 DELINQUENT records

                            If iTransactionCount <= 20 Then
                                Exit For
                            End If
                        Next

                    End If
                    ' Starting the running total at the folded sum means an invoice, whose
                    ' previous-balance row is ignored, still includes every folded amount.
                    decAmount = decFoldedTotal
                    Dim decBalance As Decimal = 0
                    Dim datBeginningBalance As Date = datMostRecent 'set for X dates earlier now.

                    Dim PreviousBalanceItem As TransactionItem = Nothing

                    'Getting last balance with all latest payments and charges
                    For Each Row As DataRow In ds.Tables("TransactionData").Select("ContactID = " & xNullFunctions.iNull(ContactID, 1) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1) & " AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1) & " AND Combined IS NULL", "SortOrder, Date")
                        Dim bAdded As Boolean = False

                        Select Case xNullFunctions.iNull(Row("SortOrder"))

                            Case 1
                                'the previous BALANCE
                                bAdded = True
                                ' The previous-balance row itself is never added to
                                ' arTransactions; it only seeds the totals.
                                If Not pPrintAsInvoice Then
                                    ' This assigns rather than adds, so the previous balance
                                    ' plus any folded amounts starts the running total. In
                                    ' invoice mode it is ignored and the total starts at the
                                    ' folded amounts.
                                    decAmount = xNullFunctions.decNull(Row("Amount")) + decFoldedTotal
                                    decBalance = xNullFunctions.decNull(Row("Amount")) + decFoldedTotal
                                    datBeginningBalance = datMostRecent
                                End If

                            Case 2


                                ' IIf evaluates both of its arguments, so the OpenAmount column
                                ' must exist in TransactionData even when not printing as an
                                ' invoice.
                                Dim decTempAmount As Decimal = IIf(pPrintAsInvoice, xNullFunctions.decNull(Row("OpenAmount")), xNullFunctions.decNull(Row("Amount")))


                                decAmount += decTempAmount

                                PreviousBalanceItem = New TransactionItem


                                PreviousBalanceItem.TransactionDate = xNullFunctions.dNull(Row("Date"))
                                PreviousBalanceItem.Amount = decTempAmount
                                PreviousBalanceItem.Description = ClearStringOfSpecialChars(xNullFunctions.sNull(Row("Description")) & IIf(xNullFunctions.sNull(Row("RefNumber")) = "", "", " Ref#: " & xNullFunctions.sNull(Row("RefNumber"))))

                                ' Each listed line carries the running total as it stands after
                                ' that row. For example, a base of 100.00 followed by a 40.00
                                ' charge gives 140.00 on the charge line.
                                PreviousBalanceItem.RunningBalance = decAmount

                                ' A zero-amount row gets no line type and is not listed, and in
                                ' invoice mode credits are not listed either, though they still
                                ' change decAmount.
                                If decTempAmount > 0 Then
                                    PreviousBalanceItem.LineType = "CHARGE"

                                    bAdded = True
                                ElseIf decTempAmount < 0 Then
                                    PreviousBalanceItem.LineType = "PAYMENT"
                                    bAdded = Not pPrintAsInvoice
                                End If

                                If bAdded = True And Not PreviousBalanceItem Is Nothing Then
                                    arTransactions.Add(PreviousBalanceItem)
                                End If

                        End Select


                    Next
                    Dim decSummaryTotal As Decimal = 0

                    'summarize the info for optimal output
                    'these will always be the top 10 if exceeded more than 90 records
                    Dim rowsPriorAmounts As DataRow() = ds.Tables("PriorAmounts").Select("UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1), "PostingDate ASC")
                    For Each Row As DataRow In rowsPriorAmounts
                        'we need to brute up a bunch of pc comboitems
                        'sort order by the display number

                        Dim iPostingCodeID As Integer = 0

                        ' Rows without a positive posting code are left out of the summary
                        ' entirely.
                        iPostingCodeID = xNullFunctions.iNull(Row("PostingCodeID"))

                        If iPostingCodeID > 0 Then


                            'loop through existing arlist and see if we already have this one
                            Dim ccbTemp As PCComboObj = Nothing
                            ' A linear search groups rows by posting code, so each code appears
                            ' once in arPCStrings and its balances are summed.
                            For Each ccbTemp2 As PCComboObj In arPCStrings
                                If iPostingCodeID = ccbTemp2.ID Then
                                    ccbTemp = ccbTemp2
                                    Exit For
                                End If
                            Next

                            If ccbTemp Is Nothing Then
                                Dim sDescription As String = ""
                                Dim iDisplayNumber As Integer = 0
                                ' Description and precedence come from the first matching PCS row;
                                ' if none matches, the entry has an empty description and
                                ' precedence 0.
                                Dim rowTPC As DataRow() = ds.Tables("PCS").Select("PostingCodeID = " & xNullFunctions.iNull(iPostingCodeID, 1))
                                For Each rowPC As DataRow In rowTPC
                                    sDescription = xNullFunctions.sNull(rowPC("PostingCode"))
                                    iDisplayNumber = xNullFunctions.iNull(rowPC("Precedence"))
                                    Exit For
                                Next

                                'ADD IN THE PC HERE
                                ccbTemp = New PCComboObj(iPostingCodeID, sDescription, 0, iDisplayNumber)
                                arPCStrings.Add(ccbTemp)
                            End If

                            ccbTemp.AmountTotal += xNullFunctions.decNull(Row("Balance"))
                        End If


                    Next

                    ' The sort uses PCComboObj's own comparison, which decides the order of the
                    ' summary lines.
                    arPCStrings.Sort()

                    For Each ccb As PCComboObj In arPCStrings

                        'add this summary entry to arTransactions
                        PreviousBalanceItem = New TransactionItem

                        PreviousBalanceItem.Amount = xNullFunctions.decNull(ccb.AmountTotal)
                        PreviousBalanceItem.Description = ccb.Text
                        PreviousBalanceItem.LineType = "SUMMARY-OO"
                        ' The summary running total is kept apart from decAmount, so the summary
                        ' lines do not have to add up to the TOTAL line that follows.
                        decSummaryTotal += PreviousBalanceItem.Amount

                        PreviousBalanceItem.RunningBalance = decSummaryTotal
                        arTransactions.Add(PreviousBalanceItem)

                    Next

                    ' The TOTAL line uses decAmount, the running statement total, not the sum of
                    ' the summary lines.
                    PreviousBalanceItem = New TransactionItem
                    PreviousBalanceItem.Amount = decAmount
                    PreviousBalanceItem.Description = "TOTAL"
                    PreviousBalanceItem.LineType = "SUMM TOTAL"
                    PreviousBalanceItem.RunningBalance = decAmount

                    arTransactions.Add(PreviousBalanceItem)

                    ' The amount is added twice to fill two consecutive positional fields.
                    arFileItems.Add(decAmount)
                    arFileItems.Add(decAmount)

                    ' The percentage applies only when no positive fixed fee is given.
                    ' Math.Round on Decimal rounds half to even. For example, 250.00 at 1.5%
                    ' gives 3.75, and 8.25 at 1.5% (0.12375) gives 0.12. A zero or credit total
                    ' gets no percentage fee. The parameter is ByVal, so the change stays local.
                    If LateAmountFixed <= 0 And LateAmountPercentage > 0 And decAmount > 0 Then
                        LateAmountFixed = Math.Round(decAmount * (LateAmountPercentage / 100), 2)

                    End If

                    ' The late-payment total is the statement total plus the fee; for example,
                    ' 250.00 with a 3.75 fee gives 253.75.
                    arFileItems.Add(decAmount + LateAmountFixed)
                    arFileItems.Add(LateAmountFixed)
                    arFileItems.Add(dueDate)
                    arFileItems.Add(LateDate)


                    arFileItems.Add("") 'message 1
                    arFileItems.Add(sDestinationName) 'most likely owner name
                    arFileItems.Add("") 'CareOf
                    arFileItems.Add(s2ndDestinationName) 'MostLikely OwnerName2


                    ' The property street gets " #" and the unit number appended only when the
                    ' unit number is non-empty.
                    arFileItems.Add(xNullFunctions.sNull(drUnit("u_Address1")) & IIf(xNullFunctions.sNull(drUnit("u_UnitNumber")) <> "", " #" & xNullFunctions.sNull(drUnit("u_UnitNumber")), "")) 'property street


                    arFileItems.Add(xNullFunctions.sNull(drUnit("r_Address1")) & IIf(xNullFunctions.sNull(drUnit("r_UnitNumber")) = "", "", " " & xNullFunctions.sNull(drUnit("r_UnitNumber")))) 'property street


                    arFileItems.Add(xNullFunctions.sNull(drUnit("r_Address2"))) 'property street 2
                    arFileItems.Add(xNullFunctions.sNull(drUnit("r_City"))) 'property city
                    arFileItems.Add(xNullFunctions.sNull(drUnit("r_State"))) 'property state
                    arFileItems.Add(xNullFunctions.sNull(drUnit("r_Zipcode"))) 'property zip
                    ' The QR flag is read from the first row of TransactionData, not from this
                    ' account's row, so it holds for every account built from the same DataSet.
                    If supportQRCodeURL AndAlso ds.Tables("TransactionData").Rows(0)("IncludeQRCodeStatements").ToString().ToLower() = "true" Then
                        If bIsACHAccount Then
                            'Add TO THE QR statement lookup request
                            Dim qrrequest = pQRRequests.FirstOrDefault(Function(ByVal x) x.ClientId = iClientID.ToString())
                            If qrrequest Is Nothing Then
                                qrrequest = New QRRequest
                                qrrequest.MgmtId = gMgmtCO.CustomerID
                                qrrequest.ClientId = iClientID.ToString
                                pQRRequests.Add(qrrequest)

                            End If
                            qrrequest.Accounts.Add(New QRAccounts(drUnit("AccountNumber").ToString, Enums.QrCampaigns.ACHAccountStatements))

                        End If

                    End If
                    ' The legal name is preferred and the plain client name is the fallback;
                    ' ToString is needed because IIf returns Object.
                    arFileItems.Add(IIf(xNullFunctions.sNull(drUnit("ClientLegalName")) = "", xNullFunctions.sNull(drUnit("ClientName")), xNullFunctions.sNull(drUnit("ClientLegalName"))).ToString()) 'FROM COMPANY; SUBSTITUTED FROM NAME TO COMPANY

                    arFileItems.Add(RemitAddress1) 'from address 1
                    arFileItems.Add(RemitAddress2) 'from address 2
                    arFileItems.Add(RemitCity) 'city
                    arFileItems.Add(RemitState) 'state
                    arFileItems.Add(RemitZip) 'zip

                    'future placements
                    arFileItems.Add("") 'message 1
                    arFileItems.Add("") 'message 2
                    arFileItems.Add("") 'message 3
                    arFileItems.Add("") 'message 4
                    arFileItems.Add("") 'message 5

                    'Previous statement date and previous statement balance messages (5249)
                    arFileItems.Add(IIf(Not pPrintAsInvoice, datBeginningBalance.ToShortDateString, "")) 'message 6
                    arFileItems.Add(IIf(Not pPrintAsInvoice, "Previous Balance", "")) 'message 7

                    ' decBalance is the previous balance plus the folded total; it stays 0 in
                    ' invoice mode or when no SortOrder 1 row was found.
                    arFileItems.Add(decBalance)

                    'skip this one if balance = 0 and we do not allow zero?
                    If decAmount = 0 And Not ZeroBalanceStatements Then
                        'do not add and arFileItems
                        bAddStatement = False
                    End If

                    ' With limits on, any total outside the closed range dMin to dMax suppresses
                    ' the statement. For example, with dMin 5 and dMax 1000, a total of 2.50 is
                    ' not printed.
                    If bLimit AndAlso ((decAmount < dMin) Or decAmount > dMax) Then 'Lower Limit logic is done in main gets cleared but due to outside balance balance here may be 0 if outside balance, set back if not
                        bAddStatement = False
                    End If
                End If
            Catch ex As Exception
                ' Any failure while building is returned as a message with False; arFileItems and
                ' arTransactions may then be partly filled.
                eMsg = ex.Message
                Return False
            End Try

            ' iCount also rises when the statement was suppressed after building, or when no
            ' header row was found and nothing was composed.
            iCount += 1

            'print
            bSuccess = True
            Return bSuccess

        Catch ex As Exception
            ' This handler records the fault and rethrows, while failures inside the build step
            ' were already turned into a False return above.
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Function


End Class
