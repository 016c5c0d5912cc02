' Builds the data for one period statement for a single unit account, T-account and contact,
' working from a caller-supplied DataSet of transaction rows. The function reads the account's
' header row and lockbox code, then fills two ByRef lists: arFileItems, a positional list of
' header, address, total, OCR and QR fields, and arTransactions, the printable TransactionItem
' lines. When an account has more than 20 line items, the oldest are folded into the previous
' balance. bAddStatement reports whether the statement should be kept, and iCount is a running
' total shared across calls. The lockbox-code DataSet is loaded once and handed back so later
' calls can reuse it.
Imports iTextSharp.text.pdf
Imports System.Reflection
Imports Caliber.Base

Imports Common
Imports CaliberPrinting
Imports Common_Objects
Imports Caliber.OutgoingMail.ClientMailer.OutgoingMail.ClientMailer
Imports Caliber.OutgoingMail.ClientMailer.OutgoingMail.CallCenterMailer
Imports CaliberData
Imports EO.Pdf.Content

Partial Public Class Statements

#Region "By AR Batch Number Statements"


#End Region

#Region "By Period"


    Public Function PrintStatementByPeriodForHOAMailers(ByVal bDoubleNames As Boolean, ByVal CurBank As Bank, ByVal ClientCode As String, ByVal iClientID As Integer, ByVal RemitAddress1 As String, ByVal RemitAddress2 As String, ByVal RemitCity As String, ByVal RemitState As String, ByVal RemitZip As String, ByVal UnitAccountID As Integer, ByVal prevDate As Date, ByVal curDate As Date, ByVal dueDate As Date, ByVal DaysLateForFeeCharge As Integer, ByVal LateAmountFixed As Decimal, ByVal LateAmountPercentage As Decimal, ByVal ZeroBalanceStatements As Boolean, ByRef iCount As Integer, ByVal sClientNoteString As String, ByVal sMgmtCoNote As String, ByVal TAcctID As Integer, ByVal ds As DataSet, ByRef arFileItems As ArrayList, ByRef arTransactions As ArrayList, ByRef arMessages As ArrayList, ByRef bAddStatement As Boolean, ByVal ContactID As Integer, ByVal dMin As Decimal, ByVal dMax As Decimal, ByVal bLimit As Boolean, ByVal sEmailEnable As String, ByRef dsTAcctLockboxCode As DataSet, ByRef eMsg As String, ByRef pQRRequests As List(Of QRRequest), ByVal bIsACHAccount As Boolean, ByVal pPrintAsInvoice As Boolean) As Boolean
        ' The entry log gets every argument, and the Finally block always logs the elapsed time
        ' from the stopwatch, even when an exception is rethrown.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Statements.Generation", New Object() {bDoubleNames, CurBank, ClientCode, iClientID, RemitAddress1, RemitAddress2, RemitCity, RemitState, RemitZip, UnitAccountID, prevDate, curDate, dueDate, DaysLateForFeeCharge, LateAmountFixed, LateAmountPercentage, ZeroBalanceStatements, iCount, sClientNoteString, sMgmtCoNote, TAcctID, ds, arFileItems, arTransactions, arMessages, bAddStatement, ContactID, dMin, dMax, bLimit, sEmailEnable, dsTAcctLockboxCode, eMsg, pQRRequests, bIsACHAccount, pPrintAsInvoice}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' A due date equal to this value is printed as "Due Upon Receipt" with a blank late
            ' date, as the check near the end of the function shows.
            Dim dueDate30 As New Date(2000, 1, 1)
            ' Despite its name, this variable only holds the command text for the lockbox-code
            ' query.
            Dim sDueDateStr As String = ""

            Try
                Dim DataRow As DataRow = Nothing
                ' The statement starts out as kept; the zero-balance, missing-data and min/max
                ' checks below can each clear this flag.
                bAddStatement = True

                ' The lockbox table is loaded only when the caller passes Nothing. Because the
                ' DataSet is ByRef, the loaded copy goes back to the caller for the next account.
                ' A failed load returns False, and eMsg is filled in by SelectFill.
                If dsTAcctLockboxCode Is Nothing Then
                    sDueDateStr = "EXEC [GetValidationPostingCodesWithGroupAndTAcct]"
                    dsTAcctLockboxCode = New DataSet
                    If Not DT.SelectFill(sDueDateStr, "TAPC", dsTAcctLockboxCode, eMsg) Then Return False
                End If

                ' The first matching row supplies every header field (names, addresses, client and
                ' billing data). If no row matches, DataRow stays Nothing and the whole build
                ' block is skipped.
                If Not ds.Tables("TransactionData") Is Nothing Then
                    For Each dr As DataRow In ds.Tables("TransactionData").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID, 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(TAcctID, 1, True) & "AND ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID, 1, True))
                        DataRow = dr
                        Exit For
                    Next
                End If

                Dim dClientLastFundsBal As Decimal = Nothing
                ' The sum covers all of this account's rows, whatever their SortOrder. When it is
                ' zero and zero-balance statements are off, the function returns True early,
                ' leaves arFileItems as the caller passed it, and does not count the statement.
                For Each dr As DataRow In ds.Tables("TransactionData").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID, 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(TAcctID, 1, True) & "AND ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID, 1, True))
                    dClientLastFundsBal += AlmeVo.xNullFunctions.decNull(dr.Item("Amount"), 0, True, Nothing)
                Next

                ' Excluding the zero balance statement
                If dClientLastFundsBal = 0 And ZeroBalanceStatements = False Then
                    bAddStatement = False
                    Return True
                End If

                Dim LateDate As Date = GetLateDate(dueDate, DaysLateForFeeCharge)
                If Not DataRow Is Nothing Then

                    Dim TAcctLockboxCode As String = ""
                    ' If several rows match on TAcctID and the header row's GroupID, the last one
                    ' wins because each pass overwrites the code. With no match, the code stays
                    ' empty.
                    For Each drTAPC As DataRow In dsTAcctLockboxCode.Tables("TAPC").Select("TAcctID = " & AlmeVo.xNullFunctions.iNull(TAcctID, 1, True) & " AND GroupID = " & AlmeVo.xNullFunctions.iNull(DataRow("GroupID"), 0, True))
                        TAcctLockboxCode = AlmeVo.xNullFunctions.sNull(drTAPC("LockboxCode"), 0, True)
                    Next

                    Dim AddrName As String = ""
                    Dim AddrName2 As String = ""
                    ' With double names, the second name line is the second owner's first and last
                    ' name. Otherwise it is the in-care-of line, and a non-empty display name
                    ' replaces the first and last name whenever there is no entity name.
                    If bDoubleNames Then
                        'Get bill to person info the statement names
                        If AlmeVo.xNullFunctions.sNull(DataRow("r_Entity"), 0, True) <> "" Then
                            AddrName = AlmeVo.xNullFunctions.sNull(DataRow("r_entity"), 0, True)
                        Else
                            AddrName = AlmeVo.xNullFunctions.sNull(DataRow("r_FirstName"), 0, True) & " " & AlmeVo.xNullFunctions.sNull(DataRow("r_LastName"), 0, True)
                        End If
                        AddrName2 = AlmeVo.xNullFunctions.sNull(DataRow("r_FirstName2"), 0, True) & " " & AlmeVo.xNullFunctions.sNull(DataRow("r_LastName2"), 0, True)
                    Else
                        'Get bill to person info the statement names
                        If AlmeVo.xNullFunctions.sNull(DataRow("r_Entity"), 0, True) <> "" Then
                            AddrName = AlmeVo.xNullFunctions.sNull(DataRow("r_entity"), 0, True)
                        Else
                            AddrName = AlmeVo.xNullFunctions.sNull(DataRow("r_FirstName"), 0, True) & " " & AlmeVo.xNullFunctions.sNull(DataRow("r_LastName"), 0, True)
                            If AlmeVo.xNullFunctions.sNull(DataRow("r_DisplayName"), 0, True) <> "" Then AddrName = AlmeVo.xNullFunctions.sNull(DataRow("r_DisplayName"), 0, True)
                        End If
                        AddrName2 = AlmeVo.xNullFunctions.sNull(DataRow("r_InCareOf"), 0, True)
                    End If

                    Dim AccountNumber As Integer = GetAccountNumber(iClientID, CurBank, AlmeVo.xNullFunctions.sNull(DataRow("AccountNumber"), 0, True), TAcctID, False)

                    ' Fields are read by position only, so adding, removing or reordering any Add
                    ' below shifts the index of every later field. The account number is
                    ' deliberately added twice, filling two slots.
                    arFileItems = New ArrayList()
                    arFileItems.Add(AccountNumber)
                    arFileItems.Add(AccountNumber)
                    arFileItems.Add(iClientID) 'ClientID
                    arFileItems.Add(AddrName) 'Account name
                    ' For example, u_Address1 "12 Oak St" with unit "4" gives "RE: 12 Oak St #4";
                    ' with no unit it gives "RE: 12 Oak St".
                    arFileItems.Add("RE: " & AlmeVo.xNullFunctions.sNull(DataRow("u_Address1"), 0, True) & IIf(AlmeVo.xNullFunctions.sNull(DataRow("u_UnitNumber"), 0, True) <> "", " #" & AlmeVo.xNullFunctions.sNull(DataRow("u_UnitNumber"), 0, True), "")) 'Property name
                    arFileItems.Add(AddrName)
                    arFileItems.Add(AddrName2)
                    arFileItems.Add(AlmeVo.xNullFunctions.sNull(DataRow("r_Address1"), 0, True) & IIf(AlmeVo.xNullFunctions.sNull(DataRow("r_UnitNumber"), 0, True) = "", "", " " & AlmeVo.xNullFunctions.sNull(DataRow("r_UnitNumber"), 0, True)))
                    arFileItems.Add(AlmeVo.xNullFunctions.sNull(DataRow("r_Address2"), 0, True))
                    Dim CityStateZip As String = AlmeVo.xNullFunctions.sNull(DataRow("r_City"), 0, True) & ", " & AlmeVo.xNullFunctions.sNull(DataRow("r_State"), 0, True) & "  " & AlmeVo.xNullFunctions.sNull(DataRow("r_ZipCode"), 0, True)
                    ' When city, state and zip are all empty, the string is ",   ", which trims to
                    ' ",", so a blank line is written instead.
                    If CityStateZip.Trim = "," Then CityStateZip = ""
                    arFileItems.Add(CityStateZip)
                    arFileItems.Add(AlmeVo.xNullFunctions.sNull(DataRow("EmailAddress"), 0, True))
                    arFileItems.Add(sEmailEnable)
                    ' The ACH flag is written as "YES" or as an empty string.
                    If bIsACHAccount Then arFileItems.Add("YES") Else arFileItems.Add("")
                    arFileItems.Add(CurBank.MgmtCoID)
                    arFileItems.Add(TAcctLockboxCode)
                    Dim dBalanceForwardSum As Decimal = 0
                    arTransactions = New ArrayList()
                    'Populate transactions
                    Dim dPreviousBalanceDate As Date = prevDate
                    Dim iNumTrans As Integer = 0

                    ' The Combined column lives on the caller's DataSet. Rows marked "X" during
                    ' the rollup below stay marked after this function returns, and the later
                    ' select skips them.
                    If Not ds.Tables("TransactionData").Columns.Contains("Combined") Then ds.Tables("TransactionData").Columns.Add("Combined", GetType(String))

                    ' This count leaves out SortOrder 3 rows. The output loop also ignores them
                    ' through Case Else.
                    iNumTrans = ds.Tables("TransactionData").Select("ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID, 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(TAcctID, 1, True) & " AND UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID, 1, True) & " AND SortOrder <> 3", "SortOrder").Length
                    If iNumTrans > 20 Then
                        'Do the Rollup
                        Dim ClientPaymentSum As Decimal = Nothing
                        ' This takes the SortOrder 1 balance-forward row out of the count, so
                        ' iNumTrans then counts only the line items.
                        For Each trow As DataRow In ds.Tables("TransactionData").Select("ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID, 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(TAcctID, 1, True) & " AND UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID, 1, True) & " AND SortOrder = 1", "SortOrder")
                            ClientPaymentSum += AlmeVo.xNullFunctions.decNull(trow.Item("Amount"), 0, True, Nothing)
                            iNumTrans -= 1
                        Next

                        ' Line items are folded oldest first, by Date, into the balance forward.
                        ' Each one is marked Combined and moves the previous-balance date to the
                        ' latest folded date. The loop stops once at most 20 items remain. For
                        ' example, one balance row plus 25 items gives 26, which drops to 25 after
                        ' the loop above; folding the 5 oldest leaves 20 on the statement.
                        For Each trow As DataRow In ds.Tables("TransactionData").Select("ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID, 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(TAcctID, 1, True) & " AND UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID, 1, True) & " AND SortOrder = 2", "Date")
                            ClientPaymentSum += AlmeVo.xNullFunctions.decNull(trow.Item("Amount"), 0, True, Nothing)
                            ' In invoice mode the folded value is the row's OpenAmount; otherwise
                            ' it is Amount. The same choice is made for unfolded lines in Case 2,
                            ' so the two sums stay consistent.
                            dBalanceForwardSum += IIf(pPrintAsInvoice, AlmeVo.xNullFunctions.decNull(trow.Item("OpenAmount"), 0, True, Nothing), AlmeVo.xNullFunctions.decNull(trow.Item("Amount"), 0, True, Nothing))
                            iNumTrans -= 1
                            trow("Combined") = "X"
                            If AlmeVo.xNullFunctions.dNull(trow("Date"), 0, True) > dPreviousBalanceDate Then
                                dPreviousBalanceDate = AlmeVo.xNullFunctions.dNull(trow("Date"), 0, True)
                            End If
                            If iNumTrans <= 20 Then
                                Exit For
                            End If
                        Next
                    End If

                    Dim dOpenItemsSum As Decimal = Nothing
                    If iNumTrans >= 0 Then 'Was causing issues with > 0
                        ' Ordering by SortOrder first means the SortOrder 1 balance row is handled
                        ' before the SortOrder 2 items. As a result, "Previous Balance" is the
                        ' first line, and its running balance already includes any folded items.
                        For Each dr As DataRow In ds.Tables("TransactionData").Select("ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID, 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(TAcctID, 1, True) & " AND UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID, 1, True) & " AND Combined IS NULL", "SortOrder, Date")
                            Dim ttran As TransactionItem = Nothing
                            Dim bAddTransaction As Boolean = False
                            ' Despite its name, prevOpenAmount holds the row's SortOrder, and the
                            ' Select Case branches on it.
                            Dim prevOpenAmount As Object = AlmeVo.xNullFunctions.iNull(dr.Item("SortOrder"), 0, True)
                            Select Case prevOpenAmount
                                Case 1
                                    bAddTransaction = True

                                    ' In invoice mode there is no Previous Balance line, the
                                    ' running balance starts at the rolled-up open amounts and
                                    ' dOpenItemsSum stays 0. The ttran Is Nothing test below keeps
                                    ' this case out of arTransactions.
                                    If Not pPrintAsInvoice Then
                                        ' The balance row's own Amount is added on top of any
                                        ' rolled-up items. For example, 100 folded plus a row
                                        ' Amount of 40 prints a Previous Balance of 140, dated
                                        ' dPreviousBalanceDate.
                                        dBalanceForwardSum += AlmeVo.xNullFunctions.decNull(dr("Amount"), 0, True, Nothing)
                                        ttran = New TransactionItem
                                        ttran.TransactionDate = dPreviousBalanceDate
                                        ttran.Amount = dBalanceForwardSum
                                        ttran.Description = "Previous Balance"
                                        ttran.LineType = ""
                                        ttran.RunningBalance = dBalanceForwardSum
                                        dOpenItemsSum = dBalanceForwardSum
                                    End If
                                Case 2
                                    ' Each item moves the running balance. For example, from 140,
                                    ' a charge of 50 gives 190, and then a payment of -30 gives
                                    ' 160.
                                    Dim decItemAmount As Decimal = IIf(pPrintAsInvoice,
                                                                       AlmeVo.xNullFunctions.decNull(dr.Item("OpenAmount"), 0, True, Nothing),
                                                                       AlmeVo.xNullFunctions.decNull(dr.Item("Amount"), 0, True, Nothing))
                                    dBalanceForwardSum += decItemAmount

                                    ttran = New TransactionItem
                                    ttran.TransactionDate = AlmeVo.xNullFunctions.dNull(dr("Date"), 0, True)
                                    ttran.Amount = decItemAmount
                                    ttran.Description = ClearStringOfSpecialChars(AlmeVo.xNullFunctions.sNull(dr("Description"), 0, True))
                                    ttran.RunningBalance = dBalanceForwardSum
                                    ' Positive amounts are always listed as CHARGE. Negative
                                    ' amounts are listed as PAYMENT only outside invoice mode, but
                                    ' they still lower the balance in both modes. A zero amount
                                    ' still gets a TransactionItem, but it is never listed because
                                    ' bAddTransaction stays False.
                                    If decItemAmount > 0 Then
                                        ttran.LineType = "CHARGE"
                                        bAddTransaction = True
                                    ElseIf decItemAmount < 0 Then
                                        ttran.LineType = "PAYMENT"
                                        bAddTransaction = Not pPrintAsInvoice
                                    End If

                                Case Else
                            End Select
                            If bAddTransaction = True And Not ttran Is Nothing Then arTransactions.Add(ttran)
                        Next
                    End If
                    ' This slot holds the amount due: the rolled-up balance plus every remaining
                    ' line item.
                    arFileItems.Add(dBalanceForwardSum)
                    ' A percentage fee is used only when no fixed fee is set and a balance is
                    ' owed. For example, a 250.00 balance at 1.5 gives Round(3.75, 2) = 3.75. Only
                    ' the local ByVal copy changes, and it feeds both the field below and the OCR
                    ' line.
                    If LateAmountFixed = 0 And LateAmountPercentage > 0 And dBalanceForwardSum > 0 Then
                        LateAmountFixed = Math.Round(dBalanceForwardSum * (LateAmountPercentage / 100), 2)
                    End If
                    arFileItems.Add(LateAmountFixed)
                    If dueDate.Equals(dueDate30) Then
                        arFileItems.Add("Due Upon Receipt")
                        arFileItems.Add(String.Empty)
                    Else
                        arFileItems.Add(dueDate)
                        arFileItems.Add(LateDate)
                    End If

                    arFileItems.Add(Date.Today.ToShortDateString())
                    ' dOpenItemsSum is the Previous Balance amount. It stays 0 in invoice mode or
                    ' when the account has no SortOrder 1 row.
                    arFileItems.Add(dOpenItemsSum)

                    'Create the OCR Line
                    Dim ScnLine As String = ""
                    ' The OCR line is built from the same account number, lockbox code, total,
                    ' late fee and dates that were appended above.
                    ScnLine = SharedObjects.Functions.BuildOCRLine(CurBank.MgmtCoID, ClientCode, TAcctLockboxCode, AccountNumber, AlmeVo.xNullFunctions.sNull(DataRow("r_LastName"), 0, True), AlmeVo.xNullFunctions.sNull(DataRow("r_FirstName"), 0, True), AddrName, dBalanceForwardSum, LateAmountFixed, dueDate, LateDate, CurBank.ScanLineType)
                    arFileItems.Add(ScnLine)


                    ' The QR setting is read from the first row of the whole table, not from this
                    ' account's row. The branch runs only for non-ACH accounts, so inside it the
                    ' payee lookup always uses CurBank.MgmtCoID.
                    If ds.Tables("TransactionData").Rows.Item(0).Item("IncludeQRCodeStatements").ToString.ToLower() = "true" AndAlso Not bIsACHAccount Then
                        ' If the request list, the matching payee or the matching account is
                        ' missing, the null-conditional chain appends Nothing, which still fills
                        ' the slot.
                        arFileItems.Add(pQRRequests?.
                                             FirstOrDefault(Function(x) x.PayeeId = (If(bIsACHAccount, "0", CurBank.MgmtCoID)))?.
                                             Accounts?.
                                             FirstOrDefault(Function(x) x.Account = AccountNumber)?.
                                             QrUrl)
                    Else
                        arFileItems.Add(String.Empty)
                    End If

                    ' The client's legal name is used when present; otherwise the plain client
                    ' name is used.
                    arFileItems.Add(IIf(AlmeVo.xNullFunctions.sNull(DataRow("ClientLegalName"), 0, True) = "", AlmeVo.xNullFunctions.sNull(DataRow("ClientName"), 0, True), AlmeVo.xNullFunctions.sNull(DataRow("ClientLegalName"), 0, True)).ToString)
                    arFileItems.Add(AlmeVo.xNullFunctions.sNull(DataRow("BillingAddress1"), 0, True))
                    arFileItems.Add(AlmeVo.xNullFunctions.sNull(DataRow("BillingAddress2"), 0, True))
                    arFileItems.Add(AlmeVo.xNullFunctions.sNull(DataRow("BillingAddress3"), 0, True))
                    arFileItems.Add("") 'r_UnitNumber - not used for BILL line, but must be passed in
                    arFileItems.Add(IIf(AlmeVo.xNullFunctions.sNull(DataRow("BillingCity"), 0, True) <> "", AlmeVo.xNullFunctions.sNull(DataRow("BillingCity"), 0, True) & ", " & AlmeVo.xNullFunctions.sNull(DataRow("BillingState"), 0, True) & "  " & AlmeVo.xNullFunctions.sNull(DataRow("BillingZip"), 0, True), ""))
                    arFileItems.Add(AlmeVo.xNullFunctions.sNull(DataRow("BillingPhone"), 0, True))
                    arFileItems.Add(AlmeVo.xNullFunctions.sNull(DataRow("BillingFax"), 0, True))
                    arFileItems.Add(RemitAddress1)
                    arFileItems.Add(RemitAddress2)
                    arFileItems.Add("") 'remit address3 - not used
                    arFileItems.Add("") 'u_UnitNumber - not used here - just passed in for consistency
                    ' The remit city line is blank when RemitCity is empty, even if state and zip
                    ' were given.
                    arFileItems.Add(IIf(RemitCity <> "", RemitCity & ", " & RemitState & "  " & RemitZip, ""))
                    arFileItems.Add(AlmeVo.xNullFunctions.sNull(DataRow("BillingAddress1"), 0, True))
                    arFileItems.Add(AlmeVo.xNullFunctions.sNull(DataRow("BillingAddress2"), 0, True))
                    arFileItems.Add(AlmeVo.xNullFunctions.sNull(DataRow("BillingAddress3"), 0, True))
                    arFileItems.Add("") 'r_UnitNumber - used for BILL line, but all on first line
                    arFileItems.Add(IIf(AlmeVo.xNullFunctions.sNull(DataRow("BillingCity"), 0, True) <> "", AlmeVo.xNullFunctions.sNull(DataRow("BillingCity"), 0, True) & ", " & AlmeVo.xNullFunctions.sNull(DataRow("BillingState"), 0, True) & "  " & AlmeVo.xNullFunctions.sNull(DataRow("BillingZip"), 0, True), ""))
                    ' This second zero check uses the computed total. In invoice mode that total
                    ' comes from OpenAmount, so it can be zero when the raw Amount sum checked
                    ' earlier was not.
                    If dBalanceForwardSum = 0 And ZeroBalanceStatements = False Then
                        bAddStatement = False
                    End If
                    If bLimit = True Then
                        ' Both bounds are inclusive: a total equal to dMin or dMax keeps the
                        ' statement.
                        If dBalanceForwardSum < dMin Or dBalanceForwardSum > dMax Then bAddStatement = False
                    End If
                End If

                ' This covers the case where no header row was found. arFileItems is then whatever
                ' the caller passed, and an empty or missing list means no statement.
                If arFileItems Is Nothing Then
                    bAddStatement = False
                Else
                    If arFileItems.Count = 0 Then bAddStatement = False
                End If
            Catch ex As Exception
                ' Any failure while building is reported through eMsg and a False return, without
                ' logging. The caller must check the return value, because arFileItems and
                ' arTransactions may be only partly filled.
                eMsg = ex.Message
                Return False
            End Try
            ' The shared count increases only for statements that passed every check above.
            If bAddStatement Then iCount = iCount + 1
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Function

#End Region

End Class
