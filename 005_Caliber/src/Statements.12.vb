' Builds one account's statement for the combined monthly output and passes it back through
' by-reference lists: arFileItems holds the header, balance, OCR and address fields by position,
' and arTransactions holds TransactionItem lines. Rows are picked from
' ds.Tables("TransactionData") by UnitAccountID, TAcctID and ContactID. A zero sum can end the
' work early. Otherwise the first matching row supplies the names and addresses. When there are
' more than 20 lines, the oldest charges are folded into the previous balance. A running balance,
' late fee and OCR line are then built, and later filters decide through bAddStatement and iCount
' whether the statement is kept.
Imports Caliber.Base.Functions
Imports System.Math
Imports DevExpress.RichEdit.Export
Imports Caliber.BusinessObjects
Imports Microsoft.Web.WebView2.Core
Imports DevExpress.XtraSpellChecker
Imports SharedObjects.SharedFunctions
Imports EO.Pdf.Runtime
Imports System.Xml.Linq
Imports EO.Pdf
Imports Caliber.BusinessObjects.AccountReceivable
Imports Caliber.BusinessObjects.SystemValidation
Imports Caliber.BusinessObjects.IntegrationServices
Imports CommonClasses
Imports System.Threading
Imports MsgBox = Caliber.Common.MsgBox
Imports DevExpress.XtraGrid.Columns
Imports AlmeVo

Partial Public Class Statements

#Region "Print Statements"

    'Combined Monthly 
    Function PrintStatementByPeriodForOptimalOutput(bDoubleNames As Boolean, CurBank As Common_Objects.Bank, ClientCode As String, iClientID As Integer, _
                                                    RemitAddress1 As String, RemitAddress2 As String, RemitCity As String, RemitState As String, RemitZip As String, _
                                                    UnitAccountID As Integer, prevDate As Date, curDate As Date, dueDate As Date, DaysLateForFeeCharge As Integer, _
                                                    LateAmountFixed As Decimal, LateAmountPercentage As Decimal, ZeroBalanceStatements As Boolean, ByRef iCount As Integer, _
                                                    sClientNoteString As String, sMgmtCoNote As String, TAcctID As Integer, ds As DataSet, _
                                                    ByRef arFileItems As ArrayList, ByRef arTransactions As ArrayList, ByRef arMessages As ArrayList, _
                                                    ByRef bAddStatement As Boolean, _
                                                    ContactID As Integer, dMin As Decimal, dMax As Decimal, bLimit As Boolean, sEmailEnable As String, _
                                                    ByRef dsTAcctLockboxCode As DataSet, pPrintAsInvoice As Boolean, ByRef eMsg As String) As Boolean
        ' GetMethod matches on exact parameter types and by-ref markers, so this Type array has to
        ' change whenever the signature changes, with each ByRef parameter written through
        ' MakeByRefType.
        Using timer = LoggingService.MethodTimeLogger.EnterScope(
            GetType(Statements).GetMethod("PrintStatementByPeriodForOptimalOutput",
                New Type() {GetType(Boolean), GetType(Common_Objects.Bank), GetType(String), GetType(Integer),
                            GetType(String), GetType(String), GetType(String), GetType(String), GetType(String),
                            GetType(Integer), GetType(Date), GetType(Date), GetType(Date), GetType(Integer),
                            GetType(Decimal), GetType(Decimal), GetType(Boolean), GetType(Integer).MakeByRefType(),
                            GetType(String), GetType(String), GetType(Integer), GetType(DataSet),
                            GetType(ArrayList).MakeByRefType(), GetType(ArrayList).MakeByRefType(), GetType(ArrayList).MakeByRefType(),
                            GetType(Boolean).MakeByRefType(), GetType(Integer), GetType(Decimal), GetType(Decimal),
                            GetType(Boolean), GetType(String), GetType(DataSet).MakeByRefType(), GetType(Boolean),
                            GetType(String).MakeByRefType()}),
            "AR.Statements.Generation",
            bDoubleNames, CurBank, ClientCode, iClientID, RemitAddress1, RemitAddress2, RemitCity, RemitState, RemitZip, UnitAccountID, prevDate, curDate, dueDate, DaysLateForFeeCharge, LateAmountFixed, LateAmountPercentage, ZeroBalanceStatements, iCount, sClientNoteString, sMgmtCoNote, TAcctID, ds, arFileItems, arTransactions, arMessages, bAddStatement, ContactID, dMin, dMax, bLimit, sEmailEnable, dsTAcctLockboxCode, pPrintAsInvoice, eMsg)

            ' Declared outside the Try so the SQL text stays in scope for the whole method.
            Dim sSQL As String = ""
            Try
                Dim r As DataRow = Nothing
                Dim dAmount As Decimal

                ' Starts as True, and every later check can only clear it, so the statement is
                ' kept unless some rule rejects it.
                bAddStatement = True

                'get the validation codes...
                If dsTAcctLockboxCode Is Nothing Then
                    ' The query runs only when the caller passes Nothing. The filled DataSet goes
                    ' back through the ByRef parameter, so a caller that keeps it runs the query
                    ' once for many accounts. A failed fill returns False with eMsg set by
                    ' SelectFill.
                    sSQL = "EXEC [GetValidationPostingCodesWithGroupAndTAcct]"
                    dsTAcctLockboxCode = New DataSet
                    If Not DT.SelectFill(sSQL, "TAPC", dsTAcctLockboxCode, eMsg) Then Return False
                End If

                If ds.Tables("TransactionData") IsNot Nothing Then
                    ' Only the first matching row is kept in r, and it feeds every header and
                    ' address field. If no row matches, r stays Nothing and the whole header and
                    ' transaction build below is skipped.
                    Dim u() As DataRow = ds.Tables("TransactionData").Select("UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1) & "AND ContactID = " & xNullFunctions.iNull(ContactID, 1))
                    For ia As Integer = 0 To u.Length - 1
                        r = u(ia)
                        Exit For
                    Next
                End If

                'Get the previous balance which MUST be part of the transactionCode table...
                dAmount = 0
                ' Adds every matching row whatever its SortOrder. The sum is used only for the
                ' early zero-balance check.
                For Each ts As DataRow In ds.Tables("TransactionData").Select("UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1) & "AND ContactID = " & xNullFunctions.iNull(ContactID, 1))
                    dAmount += xNullFunctions.decNull(ts("Amount"))
                Next

                If dAmount = 0 And Not ZeroBalanceStatements Then
                    bAddStatement = False
                    ' Returns success with bAddStatement False. Because this exits before the
                    ' final step, iCount is not incremented.
                    Return True
                End If

                Dim lateDate As Date = GetLateDate(dueDate, DaysLateForFeeCharge)

                If r IsNot Nothing Then
                    Dim LockboxCode As String = ""
                    ' When several rows match, the loop keeps the LockboxCode of the last one.
                    ' When none match, the code stays empty.
                    Dim rPosted() As DataRow = dsTAcctLockboxCode.Tables("TAPC").Select("TAcctID = " & xNullFunctions.iNull(TAcctID, 1) & " AND GroupID = " & xNullFunctions.iNull(r("GroupID"), 0))
                    For ir As Integer = 0 To rPosted.Length - 1
                        LockboxCode = xNullFunctions.sNull(rPosted(ir)("LockboxCode"))
                    Next

                    Dim sEntity1 As String = ""
                    Dim sEntity2 As String = ""
                    ' In double-name mode the second line is the second person's first and last
                    ' name. Otherwise a non-empty r_DisplayName replaces first plus last name when
                    ' there is no entity, and the second line is r_InCareOf. If both second-name
                    ' fields are blank, sEntity2 is a single space, not an empty string.
                    If bDoubleNames Then
                        If xNullFunctions.sNull(r("r_Entity")) <> "" Then
                            sEntity1 = xNullFunctions.sNull(r("r_entity"))
                        Else
                            sEntity1 = xNullFunctions.sNull(r("r_FirstName")) & " " & xNullFunctions.sNull(r("r_LastName"))
                        End If

                        sEntity2 = xNullFunctions.sNull(r("r_FirstName2")) & " " & xNullFunctions.sNull(r("r_LastName2"))
                    Else
                        If xNullFunctions.sNull(r("r_Entity")) <> "" Then
                            sEntity1 = xNullFunctions.sNull(r("r_entity"))
                        Else
                            sEntity1 = xNullFunctions.sNull(r("r_FirstName")) & " " & xNullFunctions.sNull(r("r_LastName"))

                            If xNullFunctions.sNull(r("r_DisplayName")) <> "" Then
                                sEntity1 = xNullFunctions.sNull(r("r_DisplayName"))
                            End If
                        End If

                        sEntity2 = xNullFunctions.sNull(r("r_InCareOf"))
                    End If

                    Dim sAccountNumber As String = GetAccountNumber(iClientID, CurBank, xNullFunctions.sNull(r("AccountNumber")), TAcctID, False)

                    'array to hold all of the data for the client...
                    arFileItems = New ArrayList
                    ' Consumers read arFileItems by index, so the order of these Adds is the
                    ' record layout. The account number goes in twice, followed by client ID,
                    ' name, the RE line and the mailing block.
                    arFileItems.Add(sAccountNumber)
                    arFileItems.Add(sAccountNumber)
                    arFileItems.Add(iClientID)
                    arFileItems.Add(sEntity1)

                    ' For example, u_Address1 "12 Oak St" with u_UnitNumber "4" gives "RE: 12 Oak
                    ' St #4", and an empty unit number gives "RE: 12 Oak St".
                    arFileItems.Add("RE: " & xNullFunctions.sNull(r("u_Address1")) & IIf(xNullFunctions.sNull(r("u_UnitNumber")) <> "", " #" & xNullFunctions.sNull(r("u_UnitNumber")), ""))

                    arFileItems.Add(sEntity1)
                    arFileItems.Add(sEntity2)
                    arFileItems.Add(xNullFunctions.sNull(r("r_Address1")) & IIf(xNullFunctions.sNull(r("r_UnitNumber")) = "", "", " " & xNullFunctions.sNull(r("r_UnitNumber"))))
                    arFileItems.Add(xNullFunctions.sNull(r("r_Address2")))

                    Dim s As String = xNullFunctions.sNull(r("r_City")) & ", " & xNullFunctions.sNull(r("r_State")) & "  " & xNullFunctions.sNull(r("r_ZipCode")) 'r_Address3 should be City, State Zip...
                    ' With city, state and zip all blank, s is ",   " and trims to ",", so the
                    ' line is cleared instead of printing a lone comma.
                    If s.Trim = "," Then s = ""
                    arFileItems.Add(s)
                    arFileItems.Add(xNullFunctions.sNull(r("EmailAddress")))
                    arFileItems.Add(sEmailEnable)

                    'determine if any ACH recurring payments for the current statement year. no need to print transactions if so...
                    Dim bACH As Boolean = False
                    For Each rr As DataRow In ds.Tables("ACHDat").Select("UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1))
                        ' An ACH row counts when its EndDate is on or after curDate, or on or
                        ' before 2001-01-01. Any single such row is enough to set the "YES" item.
                        If xNullFunctions.dNull(rr("EndDate")) >= curDate Or xNullFunctions.dNull(rr("EndDate")) <= CDate("2001-01-01") Then
                            bACH = True
                        End If
                    Next
                    If bACH Then arFileItems.Add("YES") Else arFileItems.Add("")

                    arFileItems.Add(CurBank.MgmtCoID)
                    arFileItems.Add(LockboxCode)

                    Dim dAmount1 As Decimal = 0

                    'look at the GetStatementDataXPCombined and GetSatementData for funct details...
                    arTransactions = New ArrayList

                    ' Starts at prevDate and moves forward to the latest folded charge's date. It
                    ' becomes the date shown on the Previous Balance line.
                    Dim dateLast As Date = prevDate 'get the last transaction date to get the ocr line...
                    Dim icount2 As Integer = 0

                    ' The Combined column is added to the shared table on first use. It marks
                    ' folded rows so the line-building select below can skip them with Combined IS
                    ' NULL. The marks stay on the table, but each select also filters by this
                    ' account's IDs.
                    If Not ds.Tables("TransactionData").Columns.Contains("Combined") Then ds.Tables("TransactionData").Columns.Add("Combined", GetType(String))

                    'If count larger than 20, combine transactions into a previous balance...
                    icount2 = ds.Tables("TransactionData").Select("ContactID = " & xNullFunctions.iNull(ContactID, 1) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1) & " AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1) & " AND SortOrder <> 3", "SortOrder").Length
                    Dim dCombinedTotal As Decimal = 0
                    ' Example: one SortOrder 1 row and 24 SortOrder 2 rows give 25. The first loop
                    ' brings that to 24. The second loop then folds the four earliest-dated
                    ' charges (23, 22, 21, 20) and stops, leaving 20 listed charges plus the
                    ' previous balance.
                    If icount2 > 20 Then
                        Dim dPaymentTotal As Decimal = 0
                        For Each r2 As DataRow In ds.Tables("TransactionData").Select("ContactID = " & xNullFunctions.iNull(ContactID, 1) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1) & " AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1) & " AND SortOrder = 1", "SortOrder")
                            dPaymentTotal += xNullFunctions.decNull(r2("Amount"))
                            icount2 -= 1
                        Next

                        For Each r2 As DataRow In ds.Tables("TransactionData").Select("ContactID = " & xNullFunctions.iNull(ContactID, 1) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1) & " AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1) & " AND SortOrder = 2", "Date")
                            dPaymentTotal += xNullFunctions.decNull(r2("Amount"))
                            icount2 -= 1
                            ' Folded rows add their OpenAmount in invoice mode and their Amount
                            ' otherwise, matching the rule for listed lines.
                            dCombinedTotal += IIf(pPrintAsInvoice, xNullFunctions.decNull(r2("OpenAmount")), xNullFunctions.decNull(r2("Amount")))
                            r2("Combined") = "X"

                            'get the max date...
                            If xNullFunctions.dNull(r2("Date")) > dateLast Then dateLast = CDate(xNullFunctions.dNull(r2("Date")))

                            If icount2 <= 20 Then Exit For
                        Next
                    End If
                    ' Seeds the running balance with the folded total. In invoice mode, where no
                    ' Previous Balance line resets it, the folded amounts still count toward the
                    ' final balance.
                    dAmount1 = dCombinedTotal

                    Dim PrevBalAmount As Decimal = 0
                    ' Sorting by SortOrder, then Date, puts the SortOrder 1 row first, so the
                    ' running balance starts from the previous balance and builds in date order.
                    For Each r1 As DataRow In ds.Tables("TransactionData").Select("ContactID = " & xNullFunctions.iNull(ContactID, 1) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1) & " AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1) & " AND Combined IS NULL", "SortOrder, Date")
                        Dim t As TransactionItem = Nothing
                        Dim bAdd As Boolean = False
                        Select Case xNullFunctions.iNull(r1("SortOrder"))
                            Case 1
                                bAdd = True
                                ' In invoice mode no Previous Balance line is built and dAmount1
                                ' keeps the combined open amounts. t stays Nothing, so the check
                                ' before adding skips it.
                                If Not pPrintAsInvoice Then
                                    ' The previous balance is the SortOrder 1 amount plus the
                                    ' folded charges. For example, 100.00 plus four folded charges
                                    ' of 25.00 gives a Previous Balance of 200.00.
                                    dAmount1 = xNullFunctions.decNull(r1("Amount")) + dCombinedTotal
                                    t = New TransactionItem
                                    t.TransactionDate = dateLast
                                    t.Amount = dAmount1
                                    t.Description = "Previous Balance"
                                    t.LineType = ""
                                    t.RunningBalance = dAmount1
                                    PrevBalAmount = dAmount1
                                End If
                            Case 2
                                ' A zero amount gets no LineType and leaves bAdd False, so it is
                                ' dropped. In invoice mode, negative open amounts still change the
                                ' running balance but are not listed.
                                Dim tAmount As Decimal = IIf(pPrintAsInvoice, xNullFunctions.decNull(r1("OpenAmount")), xNullFunctions.decNull(r1("Amount")))
                                dAmount1 += tAmount
                                t = New TransactionItem
                                t.TransactionDate = xNullFunctions.dNull(r1("Date"))
                                t.Amount = tAmount
                                t.Description = ClearStringOfSpecialChars(xNullFunctions.sNull(r1("Description")))
                                t.RunningBalance = dAmount1
                                If tAmount > 0 Then
                                    t.LineType = "CHARGE"
                                    bAdd = True
                                ElseIf tAmount < 0 Then
                                    t.LineType = "PAYMENT"
                                    bAdd = Not pPrintAsInvoice
                                End If
                        End Select

                        If bAdd And Not t Is Nothing Then arTransactions.Add(t)

                    Next

                    ' The final running balance is the amount due for the statement. The OCR line
                    ' and the limit checks below also use it.
                    arFileItems.Add(dAmount1)

                    Dim lateAmount As Decimal = 0

                    'remove - Was not being set properly unless late percentage was indicated...
                    If LateAmountFixed = 0 And LateAmountPercentage > 0 And dAmount1 > 0 Then LateAmountFixed = Math.Round((dAmount1 * (LateAmountPercentage / 100)), 2)
                    lateAmount = LateAmountFixed

                    arFileItems.Add(lateAmount)
                    arFileItems.Add(dueDate)
                    arFileItems.Add(lateDate)
                    arFileItems.Add(Date.Today.ToShortDateString)

                    ' The balance with the late amount removed. For example, 250.00 - 3.75 gives
                    ' 246.25.
                    arFileItems.Add(dAmount1 - lateAmount)

                    Dim ocrRecord As String = ""
                    ' The OCR scan line combines the bank's management company, client code,
                    ' lockbox code, account number, names, balance, late amount and both dates, in
                    ' the format set by CurBank.ScanLineType.
                    ocrRecord = SharedObjects.Functions.BuildOCRLine(CurBank.MgmtCoID, ClientCode, LockboxCode, sAccountNumber, xNullFunctions.sNull(r("r_LastName")), xNullFunctions.sNull(r("r_FirstName")), sEntity1, dAmount1, lateAmount, dueDate, lateDate, CurBank.ScanLineType)
                    arFileItems.Add(ocrRecord)

                    ' Uses the legal name when one is set, and falls back to ClientName otherwise.
                    arFileItems.Add(IIf(xNullFunctions.sNull(r("ClientLegalName")) = "", xNullFunctions.sNull(r("ClientName")), xNullFunctions.sNull(r("ClientLegalName"))).ToString())
                    arFileItems.Add(xNullFunctions.sNull(r("BillingAddress1")))
                    arFileItems.Add(xNullFunctions.sNull(r("BillingAddress2")))
                    arFileItems.Add(xNullFunctions.sNull(r("BillingAddress3")))
                    arFileItems.Add("")
                    arFileItems.Add(IIf(xNullFunctions.sNull(r("BillingCity")) <> "", xNullFunctions.sNull(r("BillingCity")) & ", " & xNullFunctions.sNull(r("BillingState")) & "  " & xNullFunctions.sNull(r("BillingZip")), ""))
                    arFileItems.Add(xNullFunctions.sNull(r("BillingPhone")))
                    arFileItems.Add(xNullFunctions.sNull(r("BillingFax")))

                    ' The remit block is five slots, two of them always blank, so it lines up with
                    ' the five-slot billing blocks around it.
                    arFileItems.Add(RemitAddress1)
                    arFileItems.Add(RemitAddress2)
                    arFileItems.Add("")
                    arFileItems.Add("")
                    arFileItems.Add(IIf(RemitCity <> "", RemitCity & ", " & RemitState & "  " & RemitZip, ""))

                    ' The billing address goes in a second time as its own block at later
                    ' positions. Both copies must stay in step with the layout.
                    arFileItems.Add(xNullFunctions.sNull(r("BillingAddress1")))
                    arFileItems.Add(xNullFunctions.sNull(r("BillingAddress2")))
                    arFileItems.Add(xNullFunctions.sNull(r("BillingAddress3")))
                    arFileItems.Add("")
                    arFileItems.Add(IIf(xNullFunctions.sNull(r("BillingCity")) <> "", xNullFunctions.sNull(r("BillingCity")) & ", " & xNullFunctions.sNull(r("BillingState")) & "  " & xNullFunctions.sNull(r("BillingZip")), ""))

                    'added For .00 balances...
                    If dAmount1 = 0 And Not ZeroBalanceStatements Then
                        bAddStatement = False
                    End If
                    If bLimit Then
                        ' Both bounds are inclusive. A balance exactly at dMin or dMax is kept.
                        If dAmount1 < dMin Or dAmount1 > dMax Then
                            bAddStatement = False
                        End If
                    End If
                End If

                'in case something went horribly wrong 
                If arFileItems Is Nothing Then
                    bAddStatement = False
                ElseIf arFileItems.Count = 0 Then
                    bAddStatement = False
                End If

            Catch ex As Exception
                ' On any exception the method returns False with the message in eMsg. iCount is
                ' left unchanged, and bAddStatement may still be True.
                eMsg = ex.Message
                Return False
            End Try

            ' iCount counts only statements kept on a normal exit.
            If bAddStatement Then iCount += 1

            Return True
        End Using
    End Function

#End Region


End Class
