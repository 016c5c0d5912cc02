' Builds one account's South Data statement record from the shared TransactionData table. It sums
' the account's rows to decide whether a statement is needed and takes the first matching row for
' the owner and address fields. It then turns SortOrder 1 and 2 rows into a previous balance line
' plus dated charge and payment lines. When more than 24 lines would print, the oldest SortOrder 2
' rows are folded into the opening amount. The record goes back through the ByRef arFileItems
' list, while bAddStatement tells the caller whether to keep it and iCount counts finished calls.
Imports System.Linq
Imports CDAcha
Imports Common_Objects
Imports EO.Pdf
Imports DataCore
Imports Hydra
Imports Hydra.DataClasses
Imports AlmeVo
Imports LoggingService
Imports Newtonsoft.Json
Imports SharedObjects
Imports SharedObjects.DialingCodes.DialingCodeJSON

Partial Public Class Statements
#Region "Statement Generation"

#Region "South Data Statements"

    '**************************************************************************
    '	Function:		PrintStatementByPeriodForSouthDataOutput
    '
    '	Description:	Real Estate Control Print Statement Service.
    '
    '**************************************************************************
    Public Function PrintStatementByPeriodForSouthDataOutput(ByVal bDoubleNames As Boolean,ByVal CurBank As Bank, ByVal SDINumber As String, ByVal MailCode As String, ByVal iClientID As Integer, ByVal RemitAddress1 As String, ByVal RemitAddress2 As String, ByVal RemitCity As String, ByVal RemitState As String, ByVal RemitZip As String, ByVal UnitAccountID As Integer, ByVal prevDate As Date, ByVal curDate As Date, ByVal dueDate As Date, ByVal DaysLateForFeeCharge As Integer, ByVal LateAmountFixed As Decimal, ByVal LateAmountPercentage As Decimal, ByVal ZeroBalanceStatements As Boolean, ByRef iCount As Integer, ByVal sClientNoteString As String, ByVal sMgmtCoNote As String, ByVal TAcctID As Integer, ByVal ds As DataSet, ByRef arFileItems As ArrayList, ByRef bAddStatement As Boolean, ByVal ContactID As Integer, ByVal dMin As Decimal, ByVal dMax As Decimal, ByVal bLimit As Boolean, ByVal pPrintAsInvoice As Boolean, ByRef eMsg As String) As Boolean
        ' Returns True both on success and when the account is skipped, and False only when an
        ' exception is caught. bAddStatement starts True and is cleared by the zero-balance and
        ' limit checks. arFileItems is replaced only when an owner row is found.
        Try
            Dim drOwner As DataRow = Nothing
            Dim drList As DataRow() = Nothing
            Dim dPreviousBalance As Decimal = 0
            Dim curr As Decimal
            bAddStatement = True
            If (ds.Tables("TransactionData") IsNot Nothing) Then
                ' Only the first row matching the three IDs is kept as drOwner; it supplies the
                ' names, account number and both addresses.
                Dim rows = ds.Tables("TransactionData").Select("UnitAccountID = " & iNull(UnitAccountID, 1, True) & " AND TAcctID = " & iNull(TAcctID, 1, True) & "AND ContactID = " & iNull(ContactID, 1, True))

                For i = 0 To rows.Length - 1
                    drOwner = rows(i)
                    Exit For
                Next
            End If

            Dim dBalance As Decimal = New Decimal()
            'calculate value  of previous balance; before the startdate
            Dim rowsfinal = ds.Tables("TransactionData").Select("UnitAccountID = " & iNull(UnitAccountID, 1, True) & " AND TAcctID = " & iNull(TAcctID, 1, True) & "AND ContactID = " & iNull(ContactID, 1, True))
            Dim j As Integer
            For j = 0 To rowsfinal.Length - 1
                Dim drTrans1 As DataRow = rowsfinal(j)
                dPreviousBalance = dPreviousBalance + decNull(drTrans1("Amount"), 0, True)
            Next
            ' An all-zero sum skips the account before any line is built. Returning here from
            ' inside the Try also skips the iCount increment at the end, so these accounts are not
            ' counted, unlike ones dropped by the later checks.
            If (dPreviousBalance = 0) And (ZeroBalanceStatements = False) Then
                bAddStatement = False
                Return True
            Else
                Dim isInvoice As Boolean = False

                ' A due date on or before 1 January 2001 is replaced by today's date, which then
                ' goes into the due date field.
                If (dueDate <= #1/1/2001#) Then
                    dueDate = Date.Today()
                End If

                Dim LateDate As Object = GetLateDate(dueDate, DaysLateForFeeCharge)

                If (Not (drOwner) Is Nothing) Then
                    'initialize variables
                    Dim OwnerName As String = ""
                    Dim OwnerName2 As String = ""
                    ' With bDoubleNames the second name line is a second owner's first and last
                    ' name; otherwise it is the in-care-of text. In both cases an entity name,
                    ' when present, wins over the person's name.
                    If bDoubleNames Then
                        If sNull(drOwner("r_Entity"), , True) <> "" Then
                            OwnerName = sNull(drOwner("r_entity"), , True)
                        Else
                            OwnerName = sNull(drOwner("r_FirstName"), , True) & " " & sNull(drOwner("r_LastName"), , True)
                        End If
                        OwnerName2 = sNull(drOwner("r_FirstName2"), , True) & " " & sNull(drOwner("r_LastName2"), , True)
                    Else
                        If sNull(drOwner("r_Entity"), , True) <> "" Then
                            OwnerName = sNull(drOwner("r_entity"), 0, True)
                        Else
                            OwnerName = sNull(drOwner("r_FirstName"), , True) & " " & sNull(drOwner("r_LastName"), , True)

                            ' A display name overrides the first and last name but never the
                            ' entity name, since this test sits in the branch taken only when
                            ' r_Entity is empty.
                            If sNull(drOwner("r_DisplayName"), , True) <> "" Then
                                OwnerName = sNull(drOwner("r_DisplayName"), , True)
                            End If
                        End If
                        OwnerName2 = sNull(drOwner("r_InCareOf"), , True)
                    End If
                    Dim AccountNumber As String = GetAccountNumber(iClientID, CurBank, sNull(drOwner("AccountNumber"), , True), TAcctID, False)
                    Dim CurDateNew As Date = curDate
                    Dim dLastPayment As Decimal = 0
                    Dim dPayments As Decimal = New Decimal()
                    Dim alBankLineItems As New ArrayList
                    Dim dPaymentsCharges As Decimal = New Decimal()
                    Dim dAdjustments As Decimal = New Decimal()
                    Dim dPreviousBalanceCharges = 0
                    Dim dTransfers As Decimal = 0
                    Dim PreviousDate As Date = prevDate
                    Dim Cnt As Integer = 0
                    Dim drTrans() As Data.DataRow
                    ' Adds the Combined column on first use so the fold marks and the Combined IS
                    ' NULL filter below can work; the column then stays on the shared table for
                    ' later calls.
                    If ds.Tables("TransactionData").Columns.Contains("Combined") = False Then
                        ds.Tables("TransactionData").Columns.Add("Combined", GetType(System.String))
                    End If
                    ' Cnt counts the account's rows other than SortOrder 3 and is compared with 24
                    ' to decide whether folding is needed.
                    Cnt = ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1, True) & " AND TAcctID = " & iNull(TAcctID, 1, True) & " AND UnitAccountID = " & iNull(UnitAccountID, 1, True) & " AND SortOrder <> 3", "SortOrder").Length

                    Dim dCreditAdj As Decimal = 0
                    ' Rows are folded only when more than 24 such rows exist; with 24 or fewer,
                    ' dCreditAdj stays 0 and every row keeps its own line.
                    If (Cnt > 24) Then
                        Dim drRows() As Data.DataRow = ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1, True) & " AND TAcctID = " & iNull(TAcctID, 1, True) & " AND UnitAccountID = " & iNull(UnitAccountID, 1, True) & " AND SortOrder <> 1", "SortOrder")
                        For i As Integer = 0 To drRows.Length - 1
                            Dim dr As DataRow
                            dr = drRows(i)
                            dCreditAdj = decNull(dr("Amount"), 0, True)
                        Next
                        dCreditAdj = 0

                        ' Folds the oldest SortOrder 2 rows first until Cnt is 24 or less, so
                        ' 1 SortOrder 1 row and 29 SortOrder 2 rows give Cnt 30 and the 6 oldest
                        ' rows are folded. The test sits after the mark, so at least one row is
                        ' folded whenever this loop runs.
                        Dim drRows1() As Data.DataRow = ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1, True) & " AND TAcctID = " & iNull(TAcctID, 1, True) & " AND UnitAccountID = " & iNull(UnitAccountID, 1, True) & " AND SortOrder = 2", "Date")
                        For i As Integer = 0 To drRows1.Length - 1
                            Dim dr As DataRow
                            dr = drRows1(i)
                            ' In invoice mode the open amount is folded instead of the full
                            ' amount, matching how SortOrder 2 lines are valued below.
                            dCreditAdj = dCreditAdj + CDec(IIf(pPrintAsInvoice, decNull(dr("OpenAmount"), 0, True), decNull(dr("Amount"), 0, True)))
                            Cnt = Cnt - 1
                            ' The "X" mark keeps the row out of the line query below, which
                            ' filters on Combined IS NULL, so a folded row gets no line of its
                            ' own; its amount is carried in dCreditAdj. The mark stays on the
                            ' shared DataSet after this call.
                            dr("Combined") = "X"
                            ' PreviousDate moves to the newest folded row's date, so the Previous
                            ' Balance line is dated through the last row it absorbed. For example,
                            ' folding rows dated 3 and 10 March after a prevDate of 1 March dates
                            ' it 10 March.
                            If dNull(dr("Date"), , True) > PreviousDate Then
                                PreviousDate = dNull(dr("Date"), , True)
                            End If
                            If Cnt <= 24 Then
                                Exit For
                            End If
                        Next

                    End If
                    Dim TotalAmount As Decimal = 0, TotalCharges As Decimal = 0, TotalPayments As Decimal = 0
                    ' Despite its name, dPayments is the running balance for the whole statement.
                    ' It starts from the folded total, gains the SortOrder 1 amount and then each
                    ' SortOrder 2 amount, and ends as the account balance field.
                    dPayments = dCreditAdj
                    ' Sorting by SortOrder first puts the SortOrder 1 row ahead of the SortOrder 2
                    ' rows, so the running balance starts from the previous balance. SortOrder 3
                    ' rows pass this filter but match neither branch, so they add no line and no
                    ' amount.
                    drTrans = ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1, True) & " AND TAcctID = " & iNull(TAcctID, 1, True) & " AND UnitAccountID = " & iNull(UnitAccountID, 1, True) & " AND Combined IS NULL", "SortOrder, Date")
                    For i As Integer = 0 To drTrans.Length - 1
                        Dim dr As DataRow
                        Dim strRunningBalance As String
                        Dim pLineItem As TransactionItem = Nothing
                        Dim addLineItem As Boolean = False
                        dr = drTrans(i)
                        Dim sortOrder = iNull(dr("SortOrder"), 0, True)
                        'FIRST ROW PRINTED IS THE LAST PAYMENT - NO AMOUNT
                        If sortOrder = 1 Then
                            addLineItem = True
                            ' In invoice mode no previous balance line is made, so TotalAmount
                            ' stays 0 and dPayments holds only the folded amounts from here.
                            if pPrintAsInvoice=false then
                            ' The folded amounts already in dPayments are added to this row's
                            ' amount to give the previous balance.
                            dPayments = dPayments + decNull(dr("Amount"), 0, True)
                            ' Example: folded rows of 100 and -40 leave 60 in dPayments, and a
                            ' SortOrder 1 row of 200 then gives a Previous Balance line of 260
                            ' with a running balance of 260.
                            pLineItem = New TransactionItem
                            pLineItem.TransactionDate = PreviousDate
                            pLineItem.Amount = dPayments
                            pLineItem.Description = "Previous Balance"
                            pLineItem.LineType = ""
                            pLineItem.RunningBalance = dPayments
                            TotalAmount = dPayments
                            alBankLineItems.Add(pLineItem)
                            end if
                        ElseIf sortOrder = 2 Then

                            ' Invoice mode values each line by OpenAmount, otherwise by Amount.
                            ' Either way the value is added to the running balance even when the
                            ' line is not printed.
                            Dim TotalLocAmount As Decimal = CDec(IIf(pPrintAsInvoice, decNull(dr("OpenAmount"), 0, True), decNull(dr("Amount"), 0, True)))

                            dPayments = dPayments + TotalLocAmount
                            pLineItem = New TransactionItem
                            pLineItem.TransactionDate = dNull(dr("Date"), , True)
                            pLineItem.Amount = TotalLocAmount
                            pLineItem.Description = ClearStringOfSpecialChars(sNull(dr("Description"), 0, True))
                            pLineItem.RunningBalance = dPayments

                            ' The sign picks the line type. Positive amounts are charges and
                            ' always print, negative ones are payments that print only outside
                            ' invoice mode, and a zero amount gets no type and no line.
                            If TotalLocAmount > 0 Then
                                pLineItem.LineType = "CHARGE"
                                addLineItem = True
                                TotalCharges += TotalLocAmount
                            ElseIf TotalLocAmount < 0 Then
                                pLineItem.LineType = "PAYMENT"
                                addLineItem =Not pPrintAsInvoice
                                ' TotalPayments is a sum of negative values; for example, payments
                                ' of -50 and -25 give -75.
                                TotalPayments += TotalLocAmount
                            End If
                            If addLineItem And Not pLineItem Is Nothing Then
                                alBankLineItems.Add(pLineItem)
                            End If

                        End If
                    Next

                    '**************** ADD FIELDS TO ARRAY *******************
                    arFileItems = New ArrayList
                    ' Fields are added by position: twenty header entries in fixed order, then one
                    ' text entry per line item, so the entries after the header match the printed
                    ' lines one to one.
                    arFileItems.Add(SDINumber)
                    arFileItems.Add(AccountNumber)
                    arFileItems.Add(OwnerName)
                    arFileItems.Add(OwnerName2)
                    'owneraddress1
                    arFileItems.Add(sNull(drOwner("r_Address1"), , True) & IIf(sNull(drOwner("r_UnitNumber"), , True) = "", "", " " & sNull(drOwner("r_UnitNumber"), , True)))
                    'owneraddress2
                    arFileItems.Add(sNull(drOwner("r_Address2"), , True))
                    'citystatezip
                    arFileItems.Add(sNull(drOwner("r_City"), , True) & ", " & sNull(drOwner("r_State"), , True) & "  " & sNull(drOwner("r_ZipCode"), , True))
                    'countrycode
                    arFileItems.Add("M")
                    'Status Code
                    arFileItems.Add("1")
                    'Billing Agree Code
                    arFileItems.Add(1)
                    'account balance
                    arFileItems.Add(dPayments)
                    'Due Date
                    arFileItems.Add(dueDate)
                    'Source of Payments Code
                    arFileItems.Add(MailCode)
                    'Entity Code
                    arFileItems.Add("N")
                    'beg balance
                    arFileItems.Add(Math.Round(TotalPayments, 2))
                    'adj for accel
                    arFileItems.Add(Math.Round(TotalCharges, 2))

                    ' Going by the code, the three entries ending here hold the payment total
                    ' (negative), the charge total and the previous balance, which is 0 in invoice
                    ' mode. Math.Round uses banker's rounding, so 2.345 becomes 2.34, while the
                    ' balance entry earlier is not rounded.
                    arFileItems.Add(Math.Round(TotalAmount, 2))
                    'note text
                    arFileItems.Add("")
                    'message to client
                    arFileItems.Add("RE: " & sNull(drOwner("u_Address1"), , True) & IIf(sNull(drOwner("u_UnitNumber"), , True) = "", "", " # " & sNull(drOwner("u_UnitNumber"), , True)))
                    'Statement Date
                    arFileItems.Add(CurDateNew.ToShortDateString)


                    ' Each line item becomes one fixed-layout string: the short date padded to 10,
                    ' three spaces, the description padded to 50, four spaces, and the dollar
                    ' amount left-padded to 12.
                    For Each li As TransactionItem In alBankLineItems
                        Dim s As String = ""
                        s = s & SharedObjects.Functions.PadValueRightSpace(li.TransactionDate.ToShortDateString, 10) & "   "
                        s = s & SharedObjects.Functions.PadValueRightSpace(li.Description, 50) & "    "
                        s = s & SharedObjects.Functions.PadValueLeftSpace(FormatCurrency(li.Amount, 2, , , , "$"), 12)
                        arFileItems.Add(s)
                        If s.Trim.Length > 0 Then

                        End If
                    Next
                    ' Checks the final running balance, which can differ from the early sum
                    ' because invoice mode uses OpenAmount values and leaves out the SortOrder 1
                    ' amount.
                    If dPayments = 0 And ZeroBalanceStatements = False Then
                        bAddStatement = False
                    End If
                    ' With bLimit the statement is kept only when dMin <= balance <= dMax. For
                    ' example, with limits of 10 and 500 a balance of 5 or 600 is dropped, while
                    ' 10 and 500 themselves pass.
                    If bLimit = True Then
                        If dPayments < dMin Or dPayments > dMax Then
                            bAddStatement = False
                        End If
                    End If

                End If
            End If
        Catch ex As Exception
            ' On any exception the message is handed back and the call returns False without
            ' counting; arFileItems may already hold a partly built list.
            eMsg = ex.Message
            Return False
        End Try

        ' iCount grows for every call that reaches this point, including ones dropped by the final
        ' balance or limit checks and ones where no owner row was found.
        iCount = iCount + 1
        Return True
    End Function


#End Region


#End Region
End Class
