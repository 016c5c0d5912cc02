' Builds the positional field list for one account's printed statement from the shared
' TransactionData table, filtered by unit account, TAcctID and contact. The method first sums
' every matching row's Amount, and it skips zero balances unless ZeroBalanceStatements is set.
' Otherwise it fills arFileItems with 20 header slots and then one text line per transaction. When
' there are more than 23 lines, it folds the oldest history rows into the previous balance,
' marking each folded row in a Combined column so the display pass leaves it out. A QR slot is
' appended last when the account allows it.
Imports System.Data.SqlClient
Imports System.Reflection
Imports Common_Objects
Imports CommonClasses
Imports DevExpress.XtraSpellChecker.Parser
Imports AlmeVo.xNullFunctions

Partial Public Class Statements

    ''' <summary>
    ''' Returns False with eMsg set when the body throws. Otherwise it returns True, and
    ''' bAddStatement tells the caller whether to print the statement. arFileItems is replaced only
    ''' when a matching row exists.
    ''' </summary>
    Public Function PrintStatementByPeriodForBankACountBAM080051Statement(bDoubleNames2 As Boolean, _
                                                                CurBank As Common_Objects.Bank, ByVal BACClientCodeSuffix As String, _
                                                                ByVal ClientCode As String, ByVal iClientID As Integer, _
                                                                ByVal RemitAddress1 As String, ByVal RemitAddress2 As String, _
                                                                ByVal RemitCity As String, ByVal RemitState As String, _
                                                                ByVal RemitZip As String, ByVal UnitAccountID As Integer, _
                                                                ByVal prevDate As Date, ByVal curDate As Date, _
                                                                ByVal dueDate As Date, ByVal DaysLateForFeeCharge As Integer, _
                                                                ByVal LateFeeFixed As Decimal, ByVal LateFeePercentage As Decimal, _
                                                                ByVal ZeroBalanceStatements As Boolean, ByRef iCount As Integer, _
                                                                ByVal sClientNoteString As String, _
                                                                ByVal sMgmtCoNote As String, ByVal TAcctID As Integer, _
                                                                ByVal ds As System.Data.DataSet, ByRef arFileItems As ArrayList, _
                                                                ByRef arMessages As ArrayList, ByVal dMin As Decimal, _
                                                                ByVal dMax As Decimal, ByVal bLimit As Boolean, _
                                                                ByRef bAddStatement As Boolean, ByVal ContactID As Integer, _
                                                                ByRef eMsg As String, ByVal qrRequest As List(Of QRRequest), ByVal bIsACHAccount As Boolean, _
                                                                ByVal pPrintAsInvoice As Boolean) _
                                                                As Boolean

        ' The timer scope covers the whole call, so the outer catch can log the fault against this
        ' method before rethrowing.
        Using _timer = LoggingService.MethodTimeLogger.StartWithContext(MethodBase.GetCurrentMethod(), "AR.Statements.Generation")
            Try

                Dim iClientSelection As Integer
                iClientSelection = iClientID
                Dim tRows As System.Data.DataRow

                Try

                    tRows = Nothing
                    ' The statement is kept by default; only the zero-balance and min/max checks
                    ' below clear this flag.
                    bAddStatement = True

                    If Not ds.Tables("TransactionData") Is Nothing Then
                        ' Only the first matching row is kept, and it supplies the name, address,
                        ' account number and QR flag for the header.
                        For Each tRows In ds.Tables("TransactionData").Select("UnitAccountID = " & iNull(UnitAccountID) & " AND " &
                                 "TAcctID = " & iNull(TAcctID) & "AND ContactID = " & iNull(ContactID))
                            Exit For
                        Next
                    End If

                    Dim TransBalance As Decimal

                    ' The balance includes every SortOrder, including 3, even though SortOrder 3
                    ' rows are never printed as lines.
                    For Each OpenItemRow As System.Data.DataRow In ds.Tables("TransactionData").Select("UnitAccountID = " & iNull(UnitAccountID) & " AND " &
                             "TAcctID = " & iNull(TAcctID) & "AND ContactID = " & iNull(ContactID))

                        TransBalance += decNull(OpenItemRow("Amount"))

                    Next

                    ' This returns before iCount is incremented and before arFileItems is rebuilt,
                    ' so the caller's list keeps whatever it held.
                    If TransBalance = 0 And ZeroBalanceStatements = False Then
                        bAddStatement = False
                        Return True
                    End If

                    Dim dtLateDate As Date
                    dtLateDate = GetLateDate(dueDate, DaysLateForFeeCharge)

                    ' With no matching row but ZeroBalanceStatements set, nothing is built, yet
                    ' the call still returns True and counts.
                    If tRows Is Nothing = False Then
                        Dim sAccountNumber As String = GetAccountNumber(iClientSelection, CurBank, sNull(tRows("AccountNumber")), TAcctID)

                        ' Each slot's meaning comes from its index, so the order of every Add
                        ' below must not change.
                        arFileItems = New ArrayList
                        System.Windows.Forms.Application.DoEvents()

                        arFileItems.Add(BACClientCodeSuffix) '0 
                        arFileItems.Add(sAccountNumber) '1 
                        ' An entity name wins; otherwise first and last name are joined with a
                        ' space.
                        If sNull(tRows("r_Entity")) <> "" Then
                            arFileItems.Add(sNull(tRows("r_Entity"))) '2 
                        Else
                            arFileItems.Add(sNull(tRows("r_FirstName") & " " & tRows("r_LastName"))) '2 
                        End If
                        ' The unit number is appended after one space only when present, for
                        ' example "RE: 12 Oak St 4B".
                        arFileItems.Add("RE: " & sNull(tRows("u_Address1")) & IIf(sNull(tRows("u_UnitNumber")) = "", "", " " & sNull(tRows("u_UnitNumber")))) '3 
                        arFileItems.Add(sNull(tRows("r_Address1")) & IIf(sNull(tRows("r_UnitNumber")) = "", "", " " & sNull(tRows("r_UnitNumber")))) '4 
                        arFileItems.Add(sNull(tRows("r_Address2"))) '5 
                        arFileItems.Add(sNull(tRows("r_City")) & ", " & sNull(tRows("r_State")) & "  " & sNull(tRows("r_ZipCode"))) '6


                        ' Add blank fields, since these are no longer used for this statement layout.
                        arFileItems.Add("") '7
                        arFileItems.Add("") '8
                        arFileItems.Add("") '9

                        ' Last month's balance first 
                        Dim dPrevMonthsBalance As Decimal = 0
                        Dim dLastDateOfPrevMonth As Date = prevDate

                        Dim iLineCount As Integer = 0

                        ' The column is added to the caller's dataset, and the "X" marks set below
                        ' stay on those rows after this call returns.
                        If Not ds.Tables("TransactionData").Columns.Contains("Combined") Then
                            ds.Tables("TransactionData").Columns.Add("Combined", GetType(String))
                        End If

                        iLineCount = ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID) & " AND " &
                        "TAcctID = " & iNull(TAcctID) & " AND " &
                        "UnitAccountID = " & iNull(UnitAccountID) & " AND " &
                        "SortOrder <> 3").Length
                        ' Folding example: 1 SortOrder 1 row and 30 history rows give 31.
                        ' Subtracting the SortOrder 1 row leaves 30, then the 7 oldest history
                        ' rows are folded, reaching 23 and stopping. That leaves 23 history lines
                        ' plus one Previous Balance line.
                        If iLineCount > 23 Then
                            Dim dCharges As Decimal = 0


                            For Each potentialPayments As System.Data.DataRow In ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID) & " AND " &
                                                                                                                     "TAcctID = " & iNull(TAcctID) & " AND " &
                                                                                                                     "UnitAccountID = " & iNull(UnitAccountID) & " AND " &
                                                                                                                     "SortOrder = 1")
                                dCharges += decNull(potentialPayments("Amount"))
                                iLineCount -= 1
                            Next

                            For Each potentialHistoryTranLine As System.Data.DataRow In ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID) & " AND " &
                                                                                                                            "TAcctID = " & iNull(TAcctID) & " AND " &
                                                                                                                            "UnitAccountID = " & iNull(UnitAccountID) & " AND " &
                                                                                                                            "SortOrder = 2", "Date")
                                dCharges += decNull(potentialHistoryTranLine("Amount"))
                                ' In invoice mode the row's open amount counts; otherwise its full
                                ' amount does. The display loop below applies the same choice.
                                dPrevMonthsBalance += IIf(pPrintAsInvoice, decNull(potentialHistoryTranLine("OpenAmount")), decNull(potentialHistoryTranLine("Amount")))
                                iLineCount -= 1
                                potentialHistoryTranLine("Combined") = "X"
                                ' The latest folded date becomes the date printed on the Previous
                                ' Balance line.
                                If CDate(dNull(potentialHistoryTranLine("Date"))) > dLastDateOfPrevMonth Then
                                    dLastDateOfPrevMonth = dNull(potentialHistoryTranLine("Date"))
                                End If
                                ' The check runs after the decrement, so folding stops as soon as
                                ' 23 unfolded history rows remain.
                                If iLineCount <= 23 Then
                                    Exit For
                                End If
                            Next
                        End If



                        ' Data is filtered in the DLL. The client side filtering added extra data.
                        Dim tlProcessList As New ArrayList

                        ' Sorting by SortOrder puts the SortOrder 1 row first. It adds to the folded
                        ' rows' sum, and the history rows then add to it in date order.
                        For Each OpenItemRow As System.Data.DataRow In ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID) & " AND " &
                                 "TAcctID = " & iNull(TAcctID) & " AND " &
                                 "UnitAccountID = " & iNull(UnitAccountID) & " AND " &
                                 "Combined is NULL", "SortOrder, Date")

                            Dim clA As TransactionItem = Nothing
                            Dim bAddLine As Boolean = False

                            Select Case iNull(OpenItemRow("SortOrder"))
                                ' In invoice mode this case adds no line and leaves the SortOrder
                                ' 1 amount out of the balance, because clA stays Nothing.
                                Case 1

                                    bAddLine = True

                                    If pPrintAsInvoice = False Then
                                        dPrevMonthsBalance += decNull(OpenItemRow("Amount"))
                                        clA = New TransactionItem
                                        clA.TransactionDate = dLastDateOfPrevMonth
                                        clA.Amount = dPrevMonthsBalance
                                        clA.Description = "Previous Balance"
                                        clA.LineType = ""
                                        clA.RunningBalance = dPrevMonthsBalance
                                    End If

                                Case 2

                                    ' The running balance continues from the previous balance,
                                    ' which already includes any folded rows, so each line shows
                                    ' the balance after it.
                                    Dim amountOpen As Decimal = IIf(pPrintAsInvoice, decNull(OpenItemRow("OpenAmount")), decNull(OpenItemRow("Amount")))
                                    dPrevMonthsBalance += amountOpen

                                    clA = New TransactionItem

                                    clA.TransactionDate = dNull(OpenItemRow("Date"))
                                    clA.Amount = amountOpen
                                    clA.Description = ClearStringOfSpecialChars(sNull(OpenItemRow("Description")))

                                    clA.RunningBalance = dPrevMonthsBalance

                                    ' A zero amount still passes through the balance but never
                                    ' gets a line.
                                    If amountOpen > 0 Then
                                        clA.LineType = "CHARGE"
                                        bAddLine = True
                                    ElseIf amountOpen < 0 Then
                                        clA.LineType = "PAYMENT"
                                        bAddLine = True
                                    End If

                                ' SortOrder 3 rows only ever count toward TransBalance above.
                                Case 3

                            End Select

                            If bAddLine And clA IsNot Nothing Then
                                tlProcessList.Add(clA)
                            End If

                        Next


                        ' Output Loop 


                        arFileItems.Add(dPrevMonthsBalance) ' 10 
                        ' Index 10, added just before, is the balance after every displayed line,
                        ' not only the folded history.
                        arFileItems.Add(dueDate) '11

                        arFileItems.Add("") ' 12  no charge notice

                        arFileItems.Add("S") ' 13  Single Ink color
                        arFileItems.Add("") ' 14 
                        arFileItems.Add("") ' 15 
                        arFileItems.Add("") ' 16 
                        arFileItems.Add("") ' 17 
                        arFileItems.Add("") ' 18 
                        arFileItems.Add("") ' 19 

                        ' The counter counts the lines written so the padding loop can fill the
                        ' block out to a fixed size.
                        Dim counter As Integer = 0

                        For Each entry As TransactionItem In tlProcessList
                            Dim tLineRec As String = ""

                            ' Each line reads date, optional line type, optional description, then
                            ' the amount as currency, with single spaces between the parts that
                            ' are present.
                            tLineRec = entry.TransactionDate.ToShortDateString() & " "

                            tLineRec = tLineRec & entry.LineType & IIf(entry.LineType = "", "", " ")
                            tLineRec = tLineRec & entry.Description & IIf(entry.Description = "", "", " ")

                            tLineRec = tLineRec & FormatCurrency(entry.Amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")



                            arFileItems.Add(tLineRec)

                            counter += 1
                        Next

                        ' The block always reaches 24 slots: 10 lines get 14 blanks, and 24 or
                        ' more lines get none.
                        For i = counter To 23
                            arFileItems.Add("")
                        Next


                        ' The QR flag is compared as text, case-insensitively, and ACH accounts
                        ' never get a QR slot.
                        If sNull(tRows("IncludeQRCodeStatements")).ToLower = "true" AndAlso bIsACHAccount = False Then

                            ' With the 20 header slots and a 24-slot line block the count is
                            ' already 44, so the QR content lands at index 44 in that case.
                            While arFileItems.Count < 42
                                arFileItems.Add("")
                            End While


                            ' A client or unit account missing from qrRequest leaves the slot empty.
                            Dim qrCodeContent As String = qrRequest _
    .FirstOrDefault(Function(req) req.ClientId = ClientCode) _
    ?.Accounts.Find(Function(x) x.UnitAccntId = UnitAccountID) _
    ?.QrUrl


                            ' This slot may hold Nothing when no request entry matches. A Nothing
                            ' qrRequest list makes FirstOrDefault throw, which ends in the inner
                            ' catch.
                            arFileItems.Add(qrCodeContent)
                        End If

                        If TransBalance = 0 And ZeroBalanceStatements = False Then
                            bAddStatement = False
                        End If

                        ' Both bounds are inclusive: a balance equal to dMin or dMax keeps the
                        ' statement.
                        If bLimit Then
                            If (TransBalance < dMin) Or (TransBalance > dMax) Then
                                bAddStatement = False
                            End If
                        End If

                    End If
                Catch ex As Exception
                    ' Any failure while building the statement ends here. The caller gets False
                    ' and the message, and the outer catch never sees the exception.
                    eMsg = ex.Message
                    Return False
                End Try

                ' The count rises for every call that gets past the zero-balance exit, including
                ' statements later excluded by the min/max limit.
                iCount += 1

            Return True

            Catch ex As Exception
                ' Only exceptions raised outside the inner try reach here; they are logged and
                ' rethrown unchanged.
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            End Try
        End Using


    End Function

End Class
