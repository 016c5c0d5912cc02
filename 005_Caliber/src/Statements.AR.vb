' Builds one output record for a statement or invoice covering a single unit account, trust
' account and contact, using rows from the TransactionData table of the supplied DataSet. The
' method first decides from the summed amounts whether a statement is needed at all. It then
' resolves the mailing names and, when there are too many transactions to list, folds the oldest
' ones into the previous balance. Next it walks the remaining rows to total charges and credits
' and keep a running balance. The result comes back through arFileItems as header fields followed
' by fixed-width transaction lines, while bAddStatement, iCount and eMsg tell the caller whether
' to keep the record, how many were processed and what failed.
Imports APClasses
Imports System.Data.SqlClient
Imports CaliberData
Imports BelteLin.Account
Imports CommonObjects
Imports Common_Objects
Imports Reports
Imports EO.Pdf
Imports Delinquency
Imports BelteLin
Imports BelteLin.Statements

Partial Public Class Statements


    ''' <summary>
    ''' Returns True both when a record is built and when it is skipped for a zero balance, and
    ''' returns False with eMsg set when processing throws. pPrintAsInvoice switches every amount to
    ''' OpenAmount and hides payments, and bLimit enables the dMin/dMax balance filter.
    ''' </summary>
    Public Function PrintStatementByPeriodForAlternateSouthDataOutput(ByVal bDoubleNames As Boolean, ByVal CurBank As Common_Objects.Bank,
                                                                      ByVal SDINumber As String, ByVal MailCode As String, ByVal iClientID As Integer,
                                                                      ByVal RemitAddress1 As String, ByVal RemitAddress2 As String,
                                                                      ByVal RemitCity As String, ByVal RemitState As String, ByVal RemitZip As String, ByVal UnitAccountID As Integer,
                                                                      ByVal prevDate As Date, ByVal curDate As Date, ByVal dueDate As Date,
                                                                      ByVal DaysLateForFeeCharge As Integer,
                                                                      ByVal LateAmountFixed As Decimal,
                                                                      ByVal LateAmountPercentage As Decimal,
                                                                      ByVal ZeroBalanceStatements As Boolean,
                                                                      ByRef iCount As Integer, ByVal sClientNoteString As String,
                                                                      ByVal sMgmtCoNote As String, ByVal TAcctID As Integer,
                                                                      ByVal ds As DataSet, ByRef arFileItems As ArrayList,
                                                                      ByRef bAddStatement As Boolean, ByVal ContactID As Integer, ByVal dMin As Decimal, ByVal dMax As Decimal,
                                                                      ByVal bLimit As Boolean, ByVal bIsACHAccount As Boolean, ByVal pPrintAsInvoice As Boolean, ByRef eMsg As String) As Boolean

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Statements.Generation",
                                              New Object() {bDoubleNames, CurBank, SDINumber, MailCode, iClientID,
                                                            RemitAddress1, RemitAddress2, RemitCity, RemitState, RemitZip, UnitAccountID,
                                                            prevDate, curDate, dueDate, DaysLateForFeeCharge,
                                                            LateAmountFixed, LateAmountPercentage,
                                                            ZeroBalanceStatements, iCount, sClientNoteString,
                                                            sMgmtCoNote, TAcctID, ds,
                                                            arFileItems, bAddStatement, ContactID, dMin, dMax,
                                                            bLimit, bIsACHAccount, pPrintAsInvoice, eMsg}, False)

        ' The stopwatch is stopped and logged in the Finally block, so early returns and failures
        ' are timed as well.
        Dim st As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim drTrans As DataRow = Nothing

                ' The record defaults to being kept, and only the zero-balance checks and the
                ' dMin/dMax limit clear this flag.
                bAddStatement = True
                If ds.Tables("TransactionData") IsNot Nothing Then
                    Dim aRows() As DataRow

                    ' The loop keeps only the first matching row, which supplies the names and
                    ' addresses; drTrans stays Nothing if the table is missing or no row matches.
                    aRows = ds.Tables("TransactionData").Select("UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1, True) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1, True) & "AND ContactID = " & xNullFunctions.iNull(ContactID, 1, True))

                    Dim iCounter As Integer
                    For iCounter = 0 To aRows.Length - 1
                        drTrans = aRows(iCounter)
                        Exit For
                    Next
                End If
                Dim dAmount As Decimal = 0
                ' The sum runs over every matching row of every SortOrder, so for example rows of
                ' 100 and -100 total 0 and the statement is skipped unless zero-balance statements
                ' are wanted.
                Dim aAllRows() As DataRow = ds.Tables("TransactionData").Select("UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1, True) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1, True) & "AND ContactID = " & xNullFunctions.iNull(ContactID, 1, True))
                Dim iCount2 As Integer
                For iCount2 = 0 To aAllRows.Length - 1
                    Dim drThisRow As DataRow = aAllRows(iCount2)
                    dAmount += xNullFunctions.decNull(drThisRow("Amount"))
                Next

                ' This early return happens before iCount is incremented and leaves arFileItems
                ' exactly as the caller passed it.
                If dAmount = 0 And ZeroBalanceStatements = False Then
                    bAddStatement = False
                    Return True
                End If

                ' Due dates on or before 1/1/2001, including an unset Date (1/1/0001), are
                ' replaced with today's date.
                If dueDate <= #1/1/2001# Then dueDate = Date.Today
                Dim LateDate As Date = GetLateDate(dueDate, DaysLateForFeeCharge)

                ' When no row matched, nothing is built, yet execution still reaches the counter
                ' increment and returns True with bAddStatement left True.
                If drTrans IsNot Nothing Then


                    Dim sEntity As String = "", sCareOf As String = ""
                    ' With double names, the care-of line comes from the second first and last
                    ' names; otherwise it comes from r_InCareOf, and a non-empty display name
                    ' takes precedence over first plus last.
                    If bDoubleNames = True Then
                        If xNullFunctions.sNull(drTrans("r_Entity")) <> "" Then
                            sEntity = xNullFunctions.sNull(drTrans("r_entity"))
                        Else
                            ' If both name parts are empty, the joined result is a single space
                            ' rather than an empty string.
                            sEntity = xNullFunctions.sNull(drTrans("r_FirstName")) & " " & xNullFunctions.sNull(drTrans("r_LastName"))
                        End If
                        sCareOf = xNullFunctions.sNull(drTrans("r_FirstName2")) & " " & xNullFunctions.sNull(drTrans("r_LastName2"))
                    Else
                        If xNullFunctions.sNull(drTrans("r_Entity")) <> "" Then
                            sEntity = xNullFunctions.sNull(drTrans("r_entity"))
                        Else
                            sEntity = xNullFunctions.sNull(drTrans("r_FirstName")) & " " & xNullFunctions.sNull(drTrans("r_LastName"))
                            If xNullFunctions.sNull(drTrans("r_DisplayName")) <> "" Then
                                sEntity = xNullFunctions.sNull(drTrans("r_DisplayName"))
                            End If
                        End If
                        sCareOf = xNullFunctions.sNull(drTrans("r_InCareOf"))
                    End If

                    Dim dtCurDate As Date = curDate
                    Dim dNewBalance As Decimal = 0
                    Dim arThisUnit As New ArrayList
                    Dim dtLastDate As Date = prevDate
                    Dim iNumTransactions As Integer = 0
                    Dim dCombinedAmount As Decimal = 0
                    ' The Combined column marks rows that were folded into the previous balance,
                    ' and the "Combined IS NULL" filter below depends on it existing. The column
                    ' is added to the shared table once and stays there for later calls.
                    If (Not ds.Tables("TransactionData").Columns.Contains("Combined")) Then
                        ds.Tables("TransactionData").Columns.Add("Combined", GetType(System.String))
                    End If
                    ' SortOrder 3 rows are excluded from this count, and the Select Case below
                    ' never handles them either, so they never appear as lines.
                    iNumTransactions = ds.Tables("TransactionData").Select("ContactID = " & xNullFunctions.iNull(ContactID, 1, True) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1, True) & " AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1, True) & " AND SortOrder <> 3", "SortOrder").Length
                    'Hack to limit string length on older systems
                    If iNumTransactions > 24 Then
                        ' The previous-balance rows (SortOrder 1) are subtracted from the count
                        ' first because they are always listed.
                        Dim dAdjustments As Decimal = 0
                        Dim aRows() As DataRow
                        aRows = ds.Tables("TransactionData").Select("ContactID = " & xNullFunctions.iNull(ContactID, 1, True) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1, True) & " AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1, True) & " AND SortOrder = 1", "SortOrder")
                        Dim iCounter As Integer
                        For iCounter = 0 To aRows.Length - 1
                            dAdjustments = xNullFunctions.decNull(aRows(iCounter)("Amount"))
                            iNumTransactions -= 1
                        Next
                        ' The oldest SortOrder 2 rows by date are folded until at most 24 remain
                        ' counted. For example, 30 rows with one previous balance gives 29, so 5
                        ' rows are folded and the previous-balance line plus 24 transactions are
                        ' listed.
                        aRows = ds.Tables("TransactionData").Select("ContactID = " & xNullFunctions.iNull(ContactID, 1, True) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1, True) & " AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1, True) & " AND SortOrder = 2", "Date")
                        For iCounter = 0 To aRows.Length - 1
                            Dim drRow As DataRow = aRows(iCounter)
                            dAdjustments += xNullFunctions.decNull(drRow("Amount"))
                            ' The folded total uses the same amount column as the listed lines,
                            ' which is OpenAmount in invoice mode and Amount otherwise.
                            dCombinedAmount += IIf(pPrintAsInvoice, xNullFunctions.decNull(drRow("OpenAmount")), xNullFunctions.decNull(drRow("Amount")))
                            iNumTransactions -= 1
                            ' The "X" mark keeps this row out of the listing query below.
                            drRow("Combined") = "X"
                            ' The previous-balance line is dated with the newest folded
                            ' transaction, or with prevDate when nothing was folded.
                            If xNullFunctions.dNull(drRow("Date")) > dtLastDate Then dtLastDate = xNullFunctions.dNull(drRow("Date"))
                            If iNumTransactions <= 24 Then Exit For
                        Next

                    End If

                    Dim dAmountDue As Decimal = 0
                    ' Starting from the folded total means invoice mode, which lists no previous
                    ' balance, still includes the folded open amounts.
                    dNewBalance = dCombinedAmount
                    Dim dCharges As Decimal = 0
                    Dim dCredits As Decimal = 0


                    Dim aTransRows() As DataRow
                    ' Ordering by SortOrder then Date puts the previous balance first, so the
                    ' running balance builds on it.
                    aTransRows = ds.Tables("TransactionData").Select("ContactID = " & xNullFunctions.iNull(ContactID, 1, True) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1, True) & " AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1, True) & " AND Combined IS NULL", "SortOrder, Date")
                    Dim iCounter2 As Integer
                    For iCounter2 = 0 To aTransRows.Length - 1
                        Dim trThisRow As DataRow = aTransRows(iCounter2)
                        Dim trThisTrans As TransactionItem = Nothing
                        Dim bAddThisLine As Boolean = False


                        Select Case xNullFunctions.iNull(trThisRow("SortOrder"))
                            ' In invoice mode nothing is listed here, and the balance starts
                            ' from the combined open amounts instead of the previous balance.
                            Case 1 'Previous balance
                                bAddThisLine = True
                                If Not pPrintAsInvoice Then
                                    ' The previous-balance figure absorbs the folded amounts, and
                                    ' dAmountDue keeps that combined figure for the adjustments
                                    ' field.
                                    dNewBalance = xNullFunctions.decNull(trThisRow("Amount")) + dCombinedAmount
                                    trThisTrans = New TransactionItem
                                    trThisTrans.TransactionDate = dtLastDate
                                    trThisTrans.Amount = dNewBalance
                                    trThisTrans.Description = "Previous Balance"
                                    trThisTrans.LineType = ""
                                    trThisTrans.RunningBalance = dNewBalance
                                    dAmountDue = dNewBalance
                                    arThisUnit.Add(trThisTrans)
                                End If
                            Case 2 'All other transactions
                                ' IIf returns Object, and the chosen value is converted to Decimal
                                ' on assignment.
                                Dim dToSubtotal As Decimal = IIf(pPrintAsInvoice, xNullFunctions.decNull(trThisRow("OpenAmount")), xNullFunctions.decNull(trThisRow("Amount")))
                                dNewBalance += dToSubtotal
                                trThisTrans = New TransactionItem()

                                trThisTrans.TransactionDate = xNullFunctions.dNull(trThisRow("Date"))
                                trThisTrans.Amount = dToSubtotal
                                trThisTrans.Description = ClearStringOfSpecialChars(xNullFunctions.sNull(trThisRow("Description")))
                                trThisTrans.RunningBalance = dNewBalance

                                ' A zero amount becomes neither a charge nor a payment: it is not
                                ' listed, and its running balance is unchanged.
                                If dToSubtotal > 0 Then
                                    trThisTrans.LineType = "CHARGE"
                                    bAddThisLine = True
                                    dCharges += dToSubtotal
                                ElseIf dToSubtotal < 0 Then
                                    trThisTrans.LineType = "PAYMENT"
                                    ' In invoice mode, negative lines still lower the running
                                    ' balance and are added to dCredits, but they are not printed.
                                    bAddThisLine = Not pPrintAsInvoice
                                    dCredits += dToSubtotal
                                End If


                                If bAddThisLine And (Not trThisTrans Is Nothing) Then arThisUnit.Add(trThisTrans)
                        End Select

                    Next

                    ' The output is positional and replaces the caller's list, so each field's
                    ' place in the order defines the record layout; inserting or removing an entry
                    ' shifts every later field.
                    arFileItems = New ArrayList
                    arFileItems.Add(SDINumber)                            'SDI Number
                    arFileItems.Add(GetAccountNumber(iClientID, CurBank, xNullFunctions.sNull(drTrans("AccountNumber")), TAcctID, False)) 'Account number
                    arFileItems.Add(sEntity)                              'Mailing Name
                    arFileItems.Add(sCareOf)                              'Mailing In Care Of Name
                    ' The unit number is appended after a single space only when it is present.
                    arFileItems.Add(xNullFunctions.sNull(drTrans("r_Address1")) & IIf(xNullFunctions.sNull(drTrans("r_UnitNumber")) = "", "", " " & xNullFunctions.sNull(drTrans("r_UnitNumber"))))              'Mailing Address line 1
                    arFileItems.Add(xNullFunctions.sNull(drTrans("r_Address2"))) 'Address line 2
                    arFileItems.Add(xNullFunctions.sNull(drTrans("r_City")) & ", " & xNullFunctions.sNull(drTrans("r_State")) & "  " & xNullFunctions.sNull(drTrans("r_ZipCode")))            'Mailing City state Zip
                    arFileItems.Add("M")                                  'Type of Document
                    arFileItems.Add("1")                                   'Number of Pages Counting letter as page 1 "1" = Letter only, "2" = Letter and statement (Default)
                    arFileItems.Add(1)                                    'Number of account 		"1" (Default)
                    ' The end-of-period balance is stored unrounded, unlike the credit and charge
                    ' totals below.
                    arFileItems.Add(dNewBalance)                          ' Top Account Amount Due (row 12) 		For statement print: End of period balance
                    arFileItems.Add(dueDate)                              'Due Date (row 14) 		MM/DD/YY  (leave blank if no due date)
                    arFileItems.Add(MailCode)                             'Insert Code(for statement mail only)
                    arFileItems.Add("N")                                  'Document Contains Expired Pools (Y/N)
                    ' dCredits sums negative amounts, so this total is normally zero or negative.
                    arFileItems.Add(Math.Round(dCredits, 2))              ' Payments (row 21) 		Payments Credits Adjustments 	(for statement print only) Payments and credits can be positive or negative numbers
                    arFileItems.Add(Math.Round(dCharges, 2))              ' Other Charges (row 22)
                    ' In statement mode this slot holds the previous balance, including any folded
                    ' amounts, as text; in invoice mode it is empty.
                    arFileItems.Add(IIf(Not pPrintAsInvoice, Math.Round(dAmountDue, 2).ToString(), ""))              'Adjustments (row 24)
                    arFileItems.Add("")                                    'Previous Period Principal Balance 	(for statement print only)

                    ' The property address is prefixed with "RE: " and gets the unit number after
                    ' " # " when one exists.
                    arFileItems.Add("RE: " & xNullFunctions.sNull(drTrans("u_Address1")) & IIf(xNullFunctions.sNull(drTrans("u_UnitNumber")) = "", "", " # " & xNullFunctions.sNull(drTrans("u_UnitNumber"))))     'First Line of Description
                    ' ToShortDateString follows the current culture's date format.
                    arFileItems.Add(dtCurDate.ToShortDateString)            'Billing Period
                    'Transactions section will start on line 30, up to line 58
                    Dim sTranDataRowString As String
                    sTranDataRowString = ""
                    ' The column widths of 13, 55, 11 and 11 total 90 characters, the same width
                    ' used to pad the management company note.
                    sTranDataRowString += SharedObjects.Functions.PadValueRightSpace("Date", 13)
                    sTranDataRowString += SharedObjects.Functions.PadValueRightSpace("Description", 55)
                    sTranDataRowString += SharedObjects.Functions.PadValueLeftSpace("Amount", 11)
                    sTranDataRowString += SharedObjects.Functions.PadValueLeftSpace("Balance", 11)
                    arFileItems.Add(sTranDataRowString)
                    Dim iTotalStringLength As Integer
                    iTotalStringLength = sTranDataRowString.Trim.Length
                    Dim iUnitTransactions As Integer = arThisUnit.Count
                    For Each oTI As TransactionItem In arThisUnit
                        'Write out the rows for this unit
                        sTranDataRowString = ""
                        sTranDataRowString += SharedObjects.Functions.PadValueRightSpace(oTI.TransactionDate.ToShortDateString, 13)
                        sTranDataRowString += SharedObjects.Functions.PadValueRightSpace(oTI.Description, 55)
                        Dim sAmount As String
                        ' Amounts and running balances are formatted as currency with two decimals
                        ' and a "$" symbol before they are right-aligned.
                        sAmount = Functions.FormatCurrency(oTI.Amount, 2, , , , "$")
                        Dim iBeforePadding As Integer
                        iBeforePadding = Len(Functions.FormatCurrency(oTI.RunningBalance, 2, , , , "$").ToString)
                        sTranDataRowString += SharedObjects.Functions.PadValueLeftSpace(sAmount, 11)

                        sTranDataRowString += SharedObjects.Functions.PadValueLeftSpace(Functions.FormatCurrency(oTI.RunningBalance, 2, , , , "$"), 11)
                        arFileItems.Add(sTranDataRowString)
                        iTotalStringLength = sTranDataRowString.Trim.Length
                    Next

                    '04/18/2014 add mgmt co note if ACH account
                    If bIsACHAccount And sMgmtCoNote <> "" Then
                        arFileItems.Add("")
                        arFileItems.Add(SharedObjects.Functions.PadValueRightSpace(sMgmtCoNote, 90))
                    End If
                    ' This second check uses the computed balance, which in invoice mode reflects
                    ' open amounts, so a record can be dropped here even though the raw Amount sum
                    ' was not zero. Unlike the early exit, the record is fully built and still
                    ' counted.
                    If dNewBalance = 0 And ZeroBalanceStatements = False Then
                        bAddStatement = False
                    End If
                    If bLimit = True Then
                        ' The bounds are inclusive. For example, with dMin 10 and dMax 500, a
                        ' balance of 9.99 or 500.01 suppresses the record, while 10 or 500 keeps
                        ' it.
                        If (dNewBalance < dMin) Or (dNewBalance > dMax) Then bAddStatement = False
                    End If


                End If

            Catch ex As Exception
                ' Failures inside the inner block are reported only through eMsg and a False
                ' result, without incrementing iCount or logging a fault.
                eMsg = ex.Message
                Return False
            End Try
            iCount += 1
            Return True

        Catch exLog As Exception
            ' Only exceptions raised outside the inner Try reach this handler; they are logged as
            ' faults and rethrown to the caller.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), exLog)
            Throw
        Finally
            ' This block runs on every exit, including the early zero-balance return and the False
            ' result, so each call logs its elapsed time.
            st.Stop()
            'Common logging for method completion
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try

    End Function


End Class
