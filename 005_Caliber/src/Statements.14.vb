' Builds one positional record for a statement or lockbox file from the TransactionData rows that
' match one unit account, trading account and contact. The sum of all matching amounts decides
' first whether a zero-balance account is skipped. Header fields come from the first matching row,
' followed by the balance, due date, stub marker, one formatted detail line per transaction, an
' optional QR link and blank padding. When there are too many rows, the earliest invoices are
' folded into the balance so the detail section stays within its limit. bAddStatement, eMsg and
' iCount report the outcome to the caller, and the whole run is timed and logged.
Imports System.Web
Imports AlmeVo.xNullFunctions

Imports Common_Objects
Imports CaliberData
Imports DevExpress.Utils.Extensions
Imports System.Data.SqlClient

Partial Public Class Statements

    ''' <summary>
    ''' Returns True both when the record is built and when it is skipped as zero-balance. Returns
    ''' False with eMsg set when the inner block throws. iCount grows only when the inner block
    ''' finishes without an early return. arFileItems is replaced with a new list, so the caller's
    ''' reference changes.
    ''' </summary>
    Public Function PrintStatementByPeriodForBankACountBAM080056(ByVal bDoubleNames As Boolean, ByVal CurBank As Common_Objects.Bank, ByVal BACClientCodeSuffix As String, ByVal ClientCode As String, ByVal iClientID As Integer, ByVal RemitAddress1 As String, ByVal RemitAddress2 As String, ByVal RemitCity As String, ByVal RemitState As String, ByVal RemitZip As String, ByVal UnitAccountID As Integer, ByVal prevDate As Date, ByVal curDate As Date, ByVal dueDate As Date, ByVal DaysLateForFeeCharge As Integer, ByVal LateFeeFixed As Decimal, ByVal LateFeePercentage As Decimal, ByVal ZeroBalanceStatements As Boolean, ByRef iCount As Integer, ByVal sClientNoteString As String, ByVal sMgmtCoNote As String, ByVal TAcctID As Integer, ByVal ds As System.Data.DataSet, ByRef arFileItems As ArrayList, ByRef arMessages As ArrayList, ByVal dMin As Decimal, ByVal dMax As Decimal, ByVal bLimit As Boolean, ByRef bAddStatement As Boolean, ByVal ContactID As Integer, ByRef eMsg As String, ByVal qrRequest As List(Of QRRequest), ByVal bIsACHAccount As Boolean, ByVal pPrintAsInvoice As Boolean) As Boolean
        ' The type array must match the parameter list exactly, with ByRef parameters given
        ' through MakeByRefType; otherwise GetMethod finds no match.
        Dim timedMethod As System.Reflection.MethodBase = GetType(Statements).GetMethod("PrintStatementByPeriodForBankACountBAM080056", New Type() {GetType(Boolean), GetType(Common_Objects.Bank), GetType(String), GetType(String), GetType(Integer), GetType(String), GetType(String), GetType(String), GetType(String), GetType(String), GetType(Integer), GetType(Date), GetType(Date), GetType(Date), GetType(Integer), GetType(Decimal), GetType(Decimal), GetType(Boolean), GetType(Integer).MakeByRefType(), GetType(String), GetType(String), GetType(Integer), GetType(System.Data.DataSet), GetType(ArrayList).MakeByRefType(), GetType(ArrayList).MakeByRefType(), GetType(Decimal), GetType(Decimal), GetType(Boolean), GetType(Boolean).MakeByRefType(), GetType(Integer), GetType(String).MakeByRefType(), GetType(List(Of Common_Objects.QRRequest)), GetType(Boolean), GetType(Boolean)})
        ' The argument values are captured at entry, so ByRef parameters are logged with their
        ' incoming values.
        LoggingService.MethodTimeLogger.Enter(timedMethod, "AR.Statements.Generation", New Object() {bDoubleNames, CurBank, BACClientCodeSuffix, ClientCode, iClientID, RemitAddress1, RemitAddress2, RemitCity, RemitState, RemitZip, UnitAccountID, prevDate, curDate, dueDate, DaysLateForFeeCharge, LateFeeFixed, LateFeePercentage, ZeroBalanceStatements, iCount, sClientNoteString, sMgmtCoNote, TAcctID, ds, arFileItems, arMessages, dMin, dMax, bLimit, bAddStatement, ContactID, eMsg, qrRequest, bIsACHAccount, pPrintAsInvoice}, False)
        Dim methodStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim drw As System.Data.DataRow = Nothing
                Dim drwTAcct As DataRow

                ' This starts as True; the later checks can only clear it.
                bAddStatement = True

                If ds.Tables("TransactionData") IsNot Nothing Then
                    ' Only the first matching row is kept as the source of names and addresses. If
                    ' no row matches, drw stays Nothing and the whole record-building block is
                    ' skipped.
                    For Each drwTAcct In ds.Tables("TransactionData").Select("UnitAccountID = " & iNull(UnitAccountID, 1) & " AND TAcctID = " & iNull(TAcctID, 1) & "AND ContactID = " & iNull(ContactID, 1))
                        drw = drwTAcct
                        Exit For
                    Next
                End If

                ' Compute the balance
                Dim dCurrent As Decimal = 0.0
                ' This sums Amount over every matching row, whatever its SortOrder. For example,
                ' amounts 100, -40 and 25 give 85.
                For Each drwTransaction As DataRow In ds.Tables("TransactionData").Select("UnitAccountID = " & iNull(UnitAccountID, 1) & " AND TAcctID = " & iNull(TAcctID, 1) & "AND ContactID = " & iNull(ContactID, 1))
                    dCurrent += decNull(drwTransaction("Amount"))
                Next

                ' An early return here leaves arFileItems untouched and skips the iCount
                ' increment.
                If dCurrent = 0 And ZeroBalanceStatements = False Then
                    bAddStatement = False
                    Return True
                End If

                ' Compute the last day based on the late date days
                Dim dLastDayForFees As Date = GetLateDate(dueDate, DaysLateForFeeCharge)

                If drw IsNot Nothing Then
                    With drw
                        ' The account number is the second field and is also the key for the QR
                        ' lookup further down.
                        Dim ClientAccountNumber As String = GetAccountNumber(iClientID, CurBank, sNull(drw("AccountNumber"), 0), TAcctID, False)
                        ' Fields are positional, so the order of the Add calls defines the file
                        ' layout. Index 0 is the suffix, 1 the account number, 2–3 the names, 4–6
                        ' the address, and 7–9 are blanks.
                        arFileItems = New ArrayList
                        ' Lets pending UI messages be processed during long batch runs.
                        System.Windows.Forms.Application.DoEvents()
                        arFileItems.Add(BACClientCodeSuffix)
                        arFileItems.Add(ClientAccountNumber)
                        ' Either way, an entity name wins over the person's name for the first
                        ' name field. bDoubleNames picks the co-owner's name or the in-care-of
                        ' text for the second field.
                        If bDoubleNames Then
                            If sNull(drw("r_Entity")) <> "" Then
                                arFileItems.Add(sNull(drw("r_Entity"))) '"Name")
                            Else
                                arFileItems.Add(sNull(drw("r_FirstName") & " " & drw("r_LastName"))) '"Name")
                            End If
                            arFileItems.Add(sNull(drw("r_FirstName2") & " " & drw("r_LastName2"))) '"Name2")
                        Else
                            If sNull(drw("r_Entity")) <> "" Then
                                arFileItems.Add(sNull(drw("r_Entity"))) '"Name")
                            Else
                                arFileItems.Add(sNull(drw("r_FirstName") & " " & drw("r_LastName"))) '"Name")
                            End If
                            arFileItems.Add(sNull(drw("r_InCareOf"))) '"Name2")
                        End If
                        ' The unit number is appended after a space only when present. For
                        ' example, "12 Oak St" and "4B" give "12 Oak St 4B".
                        arFileItems.Add(sNull(drw("r_Address1")) & IIf(sNull(drw("r_UnitNumber")) = "", "", " " & sNull(drw("r_UnitNumber")))) '"Address")
                        arFileItems.Add(sNull(drw("r_Address2"))) '"Address2")
                        arFileItems.Add(sNull(drw("r_City")) & ", " & sNull(drw("r_State")) & "  " & sNull(drw("r_ZipCode"))) '"CityStateZip")
                        arFileItems.Add("")
                        arFileItems.Add("")
                        arFileItems.Add("")

                        ' newCurDate becomes the date of the Previous Balance line. It starts at
                        ' prevDate and moves forward to the latest folded invoice date.
                        Dim curBalance As Decimal = 0.0
                        Dim newCurDate As Date = prevDate

                        Dim recCount As Integer = 0
                        ' The column is added once per table and persists across calls. Rows
                        ' marked here stay marked for any later call that uses the same dataset.
                        If Not ds.Tables("TransactionData").Columns.Contains("Combined") Then
                            ds.Tables("TransactionData").Columns.Add("Combined", GetType(String))
                        End If

                        ' This counts every row except SortOrder 3 against the 23-line detail
                        ' limit; the sort argument does not affect the count.
                        recCount = ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1) & " AND TAcctID = " & iNull(TAcctID, 1) & " AND UnitAccountID = " & iNull(UnitAccountID, 1) & " AND SortOrder <> 3", "SortOrder").Length
                        If (recCount > 23) Then
                            Dim unNamed As Decimal = 0
                            ' Previous-balance rows are subtracted from the count, so they never
                            ' force folding.
                            For Each dataRow As DataRow In ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1) & " AND TAcctID = " & iNull(TAcctID, 1) & " AND UnitAccountID = " & iNull(UnitAccountID, 1) & " AND SortOrder = 1", "SortOrder")
                                unNamed = decNull(dataRow("Amount"))
                                recCount = recCount - 1
                            Next
                            ' Invoices are taken earliest-dated first. Each one is added to
                            ' curBalance and marked Combined, which hides it from the detail loop.
                            ' For example, 1 previous-balance row and 27 invoices give 28, then 27
                            ' after the subtraction above, so 4 invoices are folded to leave 23.
                            For Each dataRow As DataRow In ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1) & " AND TAcctID = " & iNull(TAcctID, 1) & " AND UnitAccountID = " & iNull(UnitAccountID, 1) & " AND SortOrder = 2", "Date")
                                unNamed += decNull(dataRow("Amount"))
                                curBalance += IIf(pPrintAsInvoice, decNull(dataRow("OpenAmount")), decNull(dataRow("Amount")))
                                recCount = recCount - 1
                                dataRow("Combined") = "X"
                                If dNull(dataRow("Date")) > newCurDate Then
                                    newCurDate = dNull(dataRow("Date"))
                                End If
                                ' The check comes after marking, so the row that brings the count
                                ' down to 23 is itself folded.
                                If recCount <= 23 Then
                                    Exit For
                                End If
                            Next
                        End If

                        ' Walk through the rows and add them to a list
                        Dim arDetailLines As New ArrayList
                        ' Unfolded rows are read with the previous balance first and then by date.
                        ' SortOrder 3 rows match no Case, so tempTI stays Nothing and they are not
                        ' printed.
                        For Each drwTD As DataRow In ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1) & " AND TAcctID = " & iNull(TAcctID, 1) & " AND UnitAccountID = " & iNull(UnitAccountID, 1) & " AND Combined IS NULL", "SortOrder, Date")
                            Dim tempTI As TransactionItem = Nothing
                            Dim addThis As Boolean = False
                            Select Case iNull(drwTD("SortOrder"))
                                Case 1
                                    ' previouis balance
                                    addThis = True
                                    ' In invoice mode there is no Previous Balance line, and
                                    ' curBalance starts at the folded open amounts, so the total
                                    ' is the sum of open amounts only.
                                    If Not pPrintAsInvoice Then
                                        ' The printed previous balance includes any folded
                                        ' invoices. For example, 50 folded plus a 200 previous
                                        ' balance shows 250.
                                        curBalance += decNull(drwTD("Amount"))
                                        tempTI = New TransactionItem
                                        tempTI.TransactionDate = newCurDate
                                        tempTI.Amount = curBalance
                                        tempTI.Description = "Previous Balance"
                                        tempTI.LineType = ""
                                        tempTI.RunningBalance = curBalance
                                    End If
                                Case 2
                                    ' invoices
                                    Dim fullAmount As Decimal = IIf(pPrintAsInvoice, decNull(drwTD("OpenAmount")), decNull(drwTD("Amount")))
                                    Dim amt As Decimal = fullAmount
                                    ' curBalance serves both as the running balance on each line
                                    ' and as the statement total.
                                    curBalance += amt

                                    tempTI = New TransactionItem
                                    tempTI.TransactionDate = dNull(drwTD("Date"))
                                    tempTI.Amount = amt
                                    tempTI.Description = ClearStringOfSpecialChars(sNull(drwTD("Description")))
                                    tempTI.RunningBalance = curBalance
                                    ' standard credit memo, charge in, payment(credit memo) off
                                    If amt > 0 Then
                                        tempTI.LineType = "CHARGE"
                                        addThis = True
                                    ElseIf amt < 0 Then
                                        tempTI.LineType = "PAYMENT"
                                        addThis = Not pPrintAsInvoice
                                    End If
                            End Select

                            If addThis And tempTI IsNot Nothing Then
                                arDetailLines.Add(tempTI)
                            End If
                        Next

                        ' Index 10 holds this total, which can differ from dCurrent because it
                        ' excludes SortOrder 3 rows. In invoice mode it also uses open amounts.
                        arFileItems.Add(curBalance)
                        arFileItems.Add(dueDate)
                        arFileItems.Add("")     ' New late date
                        arFileItems.Add("S")    ' always S (stub)
                        arFileItems.Add("") ' "Message 1")
                        arFileItems.Add("") ' "Message 2")
                        arFileItems.Add("")
                        arFileItems.Add("")
                        arFileItems.Add("")
                        Dim lineCount As Integer = 0
                        For Each tempTI As TransactionItem In arDetailLines
                            Dim strEntry As String = ""
                            ' The line reads date, line type, description and amount; the type or
                            ' description is dropped together with its space when empty. The date
                            ' format follows the current culture.
                            strEntry = tempTI.TransactionDate.ToShortDateString & " "
                            strEntry &= tempTI.LineType & IIf(tempTI.LineType = "", "", " ")
                            strEntry &= tempTI.Description & IIf(tempTI.Description = "", "", " ")
                            ' The amount is formatted with two decimals and a dollar sign.
                            strEntry &= Functions.FormatCurrency(tempTI.Amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
                            arFileItems.Add(strEntry) ' "Charge1")
                            lineCount += 1
                        Next

                        ' The column is compared as text, case-insensitively, against "true". ACH
                        ' accounts never get a QR link.
                        If sNull(drw("IncludeQRCodeStatements")).ToLower() = "true" AndAlso bIsACHAccount = False Then
                            ' Padding to 21 fields puts the QR link at index 21 when there are at
                            ' most two detail lines; otherwise it follows the last detail line.
                            While arFileItems.Count < 21
                                arFileItems.Add("")
                            End While
                            ' If no QR entry matches the client or account, the slot stays empty.
                            arFileItems.Add(qrRequest.FirstOrDefault(Function(fn) fn.iClientID = iClientID)?.Accounts.FirstOrDefault(Function(fc) fc.AccNumber = ClientAccountNumber)?.QrUrl)
                        End If

                        ' This adds 24 − lineCount blanks; none are added when there are more than
                        ' 23 lines. For example, 5 detail lines get 19 blanks.
                        For x As Integer = lineCount To 23
                            arFileItems.Add("")
                        Next


                        ' Zero balance thingy

                        If curBalance = 0 And ZeroBalanceStatements = False Then
                            ' This second check uses the post-folding, mode-dependent total, so it
                            ' can skip an account that passed the earlier check.
                            bAddStatement = False
                        End If

                        If bLimit = True Then
                            ' The range is inclusive at both ends. With dMin 10 and dMax 500, a
                            ' balance of 600 is excluded.
                            If curBalance < dMin Or curBalance > dMax Then
                                bAddStatement = False
                            End If
                        End If


                    End With
                End If
            Catch ex As Exception
                ' Inner exceptions become a False result with a message, so they do not reach the
                ' fault logger below.
                eMsg = ex.Message
                Return False
            End Try
            ' This also counts records later flagged to skip and calls where no header row
            ' matched.
            iCount += 1
            Return True
        Catch faultEx As Exception
            LoggingService.MethodTimeLogger.Fault(timedMethod, faultEx)
            Throw
        Finally
            ' Finally runs on every exit path, including early returns and rethrows, so elapsed
            ' time is logged each time.
            methodStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(timedMethod, methodStopwatch.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Function


End Class
