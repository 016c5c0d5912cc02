' Turns one account's rows in a shared DataSet into the positional field list of a bank statement
' record, and supplies two helpers: a T-account number lookup and a line-break stripper for
' descriptions. The statement builder filters the "TransactionData" table by UnitAccountID,
' TAcctID and ContactID and decides whether a statement is wanted. It then fills arFileItems with
' the header fields, the total and due date, the transaction lines and blank padding. It also
' writes into the caller's DataSet, adding a "Combined" column and marking folded rows. Its
' results come back mainly through the ByRef arguments bAddStatement, iCount, eMsg and
' arFileItems. GetTAcctNumber keeps a lazily filled mapping list on the instance, so only its
' first new-style call queries.
Imports AlmeVo

Partial Public Class Statements

    Public Function PrintStatementByPeriodForBankACountBAM080081(ByVal bDoubleNames As Boolean, CurBank As Common_Objects.Bank, BACClientCodeSuffix As String, ByVal ClientCode As String, ByVal iClientID As Integer, ByVal RemitAddress1 As String, ByVal RemitAddress2 As String, ByVal RemitCity As String, ByVal RemitState As String, ByVal RemitZip As String, ByVal UnitAccountID As Integer, prevDate As Date, curDate As Date, ByVal dueDate As Date, ByVal DaysLateForFeeCharge As Integer, ByVal LateAmountFixed As Decimal, ByVal LateFeePercentage As Decimal, ByVal ZeroBalanceStatements As Boolean, ByRef iCount As Integer, ByVal sClientNoteString As String, ByVal sMgmtCoNote As String, TAcctID As Integer, ds As DataSet, ByRef arFileItems As ArrayList, ByRef arMessages As ArrayList, dMin As Decimal, dMax As Decimal, bLimit As Boolean, ByRef bAddStatement As Boolean, ContactID As Integer, ByRef eMsg As String, ByVal qrRequest As List(Of Common_Objects.QRRequest), bIsACHAccount As Boolean, pPrintAsInvoice As Boolean) As Boolean
        ' The Type array repeats the parameter list in order, using MakeByRefType for the ByRef
        ' parameters, so GetMethod resolves this exact signature; the same array appears in the
        ' Fault and Log calls below, and all three must change together with the signature.
        LoggingService.MethodTimeLogger.Enter(Me.GetType().GetMethod("PrintStatementByPeriodForBankACountBAM080081", New System.Type() {GetType(Boolean), GetType(Common_Objects.Bank), GetType(String), GetType(String), GetType(Integer), GetType(String), GetType(String), GetType(String), GetType(String), GetType(String), GetType(Integer), GetType(Date), GetType(Date), GetType(Date), GetType(Integer), GetType(Decimal), GetType(Decimal), GetType(Boolean), GetType(Integer).MakeByRefType(), GetType(String), GetType(String), GetType(Integer), GetType(DataSet), GetType(ArrayList).MakeByRefType(), GetType(ArrayList).MakeByRefType(), GetType(Decimal), GetType(Decimal), GetType(Boolean), GetType(Boolean).MakeByRefType(), GetType(Integer), GetType(String).MakeByRefType(), GetType(List(Of Common_Objects.QRRequest)), GetType(Boolean), GetType(Boolean)}), "AR.Statements.Generation", New Object() {bDoubleNames, CurBank, BACClientCodeSuffix, ClientCode, iClientID, RemitAddress1, RemitAddress2, RemitCity, RemitState, RemitZip, UnitAccountID, prevDate, curDate, dueDate, DaysLateForFeeCharge, LateAmountFixed, LateFeePercentage, ZeroBalanceStatements, iCount, sClientNoteString, sMgmtCoNote, TAcctID, ds, arFileItems, arMessages, dMin, dMax, bLimit, bAddStatement, ContactID, eMsg, qrRequest, bIsACHAccount, pPrintAsInvoice}, False)
        ' Timing starts here, and the Finally block logs the elapsed milliseconds on every exit,
        ' including the early Return True and the error return.
        Dim sw = Stopwatch.StartNew()
        Try

            ' This inner handler turns any failure while building the record into a False result
            ' with the message in eMsg, and iCount is then not incremented.
            Try

                Dim rClientData As DataRow = Nothing
                ' Starts as True; only the zero-balance and min/max checks below clear it.
                bAddStatement = True
                If ds.Tables("TransactionData") IsNot Nothing Then
                    ' Only the first matching row is kept, and its name, address and flag columns
                    ' supply the whole record.
                    Dim rClientDatas() As DataRow = ds.Tables("TransactionData").Select("UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1, True) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1, True) & "AND ContactID = " & xNullFunctions.iNull(ContactID, 1, True))
                    For x = 0 To rClientDatas.Length - 1
                        rClientData = rClientDatas(x)
                        Exit For
                    Next
                End If

                'Check if an amount is due for this Entity
                Dim dTotAmount As Decimal = 0
                ' The raw Amount of every matching row, whatever its SortOrder, is summed here, so
                ' the early skip happens only when the rows net to zero, e.g. a charge of 100 and
                ' a payment of -100.
                For Each row As DataRow In ds.Tables("TransactionData").Select("UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1, True) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1, True) & "AND ContactID = " & xNullFunctions.iNull(ContactID, 1, True))
                    dTotAmount = dTotAmount + xNullFunctions.decNull(row("Amount"), 0, True, Nothing)
                Next
                ' This early exit returns True without touching arFileItems or iCount.
                If dTotAmount = 0 And Not ZeroBalanceStatements Then
                    bAddStatement = False
                    Return True
                End If
                Dim dtLate As Date = GetLateDate(dueDate, DaysLateForFeeCharge)

                ' With no client row the record is not built and arFileItems keeps whatever the
                ' caller passed in, but the call still succeeds and iCount is still incremented.
                If rClientData IsNot Nothing Then
                    Dim sAcctNumber As String = GetAccountNumber(iClientID, CurBank, xNullFunctions.sNull(rClientData("AccountNumber"), 0, True), TAcctID, False)
                    ' A fresh list replaces the caller's ByRef list, so values are appended
                    ' strictly in position order and each Add below fixes one position.
                    arFileItems = New ArrayList()
                    Application.DoEvents()
                    arFileItems.Add(BACClientCodeSuffix)        'Position 1
                    arFileItems.Add(sAcctNumber)                'Position 2
                    ' Positions 3 and 4 hold the entity name (or first and last name), followed by
                    ' the second holder's name when bDoubleNames is set, or by the in-care-of line
                    ' otherwise.
                    If bDoubleNames Then
                        If xNullFunctions.sNull(rClientData("r_Entity"), 0, True) <> "" Then
                            arFileItems.Add(xNullFunctions.sNull(rClientData("r_Entity"), 0, True))            'Position 3
                        Else
                            arFileItems.Add(xNullFunctions.sNull(rClientData("r_FirstName") & " " & rClientData("r_LastName"), 0, True))
                        End If

                        arFileItems.Add(xNullFunctions.sNull(rClientData("r_FirstName2") & " " & rClientData("r_LastName2"), 0, True))    'Double Holders
                    Else
                        If xNullFunctions.sNull(rClientData("r_Entity"), 0, True) <> "" Then
                            arFileItems.Add(xNullFunctions.sNull(rClientData("r_Entity"), 0, True))            'Position 3
                        Else
                            arFileItems.Add(xNullFunctions.sNull(rClientData("r_FirstName") & " " & rClientData("r_LastName"), 0, True))
                        End If

                        arFileItems.Add(xNullFunctions.sNull(rClientData("r_InCareOf"), 0, True))            'Position 4
                    End If
                    ' The unit number is appended after one space only when it is non-empty;
                    ' otherwise Address1 stands alone.
                    arFileItems.Add(xNullFunctions.sNull(rClientData("r_Address1"), 0, True) & If(xNullFunctions.sNull(rClientData("r_UnitNumber"), 0, True) = "", "", " " & xNullFunctions.sNull(rClientData("r_UnitNumber"), 0, True)))   'Position 5
                    arFileItems.Add(xNullFunctions.sNull(rClientData("r_Address2"), 0, True))       'Position 6
                    arFileItems.Add(xNullFunctions.sNull(rClientData("r_City"), 0, True) & ", " & xNullFunctions.sNull(rClientData("r_State"), 0, True) & "  " & xNullFunctions.sNull(rClientData("r_ZipCode"), 0, True))         'Position 7
                    arFileItems.Add("")                         'Position 8
                    arFileItems.Add("")                         'Position 9
                    arFileItems.Add("")                         'Position 10

                    Dim dTotalAmount As Decimal = 0
                    ' This is the date printed on the Previous Balance line, and folding older
                    ' charges below can move it forward to the latest folded charge date.
                    Dim dPrevDate As Date = prevDate

                    'If no earlier charges...Limit to 24

                    Dim iCountCL As Integer = 0
                    Dim dCombinedAmount As Decimal = 0
                    ' The column is added to the caller's table and stays there, as do the "X"
                    ' marks set below, so rows folded in one call stay excluded if the same rows
                    ' are processed again.
                    If Not ds.Tables("TransactionData").Columns.Contains("Combined") Then ds.Tables("TransactionData").Columns.Add("Combined", GetType(String))
                    ' This counts the rows that could become lines, which is every row except
                    ' SortOrder 3.
                    iCountCL = ds.Tables("TransactionData").Select("ContactID = " & xNullFunctions.iNull(ContactID, 1, True) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1, True) & " AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1, True) & " AND SortOrder <> 3", "SortOrder").Length
                    ' A count above 23 triggers folding of the oldest charges into the previous
                    ' balance until 23 or fewer remain. For example, 1 previous-balance row and 29
                    ' charges give 30; removing the opening row leaves 29, and folding six charges
                    ' leaves 23, so 24 lines are printed.
                    If iCountCL > 23 Then
                        Dim dOpeningBalanceDifference As Decimal = 0
                        For Each rowDelete As DataRow In ds.Tables("TransactionData").Select("ContactID = " & xNullFunctions.iNull(ContactID, 1, True) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1, True) & " AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1, True) & " AND SortOrder = 1", "SortOrder")
                            dOpeningBalanceDifference = dOpeningBalanceDifference + xNullFunctions.decNull(rowDelete("Amount"), 0, True, Nothing)
                            iCountCL = iCountCL - 1
                        Next
                        ' Rows are taken oldest first by Date. Each one is marked Combined and
                        ' adds its amount to dCombinedAmount, using OpenAmount when printing as an
                        ' invoice.
                        For Each row1 As DataRow In ds.Tables("TransactionData").Select("ContactID = " & xNullFunctions.iNull(ContactID, 1, True) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1, True) & " AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1, True) & " AND SortOrder = 2", "Date")
                            dOpeningBalanceDifference = dOpeningBalanceDifference + xNullFunctions.decNull(row1("Amount"), 0, True, Nothing)
                            iCountCL = iCountCL - 1
                            row1("Combined") = "X"
                            dCombinedAmount = dCombinedAmount + IIf(pPrintAsInvoice, xNullFunctions.decNull(row1("OpenAmount"), 0, True, Nothing), xNullFunctions.decNull(row1("Amount"), 0, True, Nothing))
                            If xNullFunctions.dNull(row1("Date"), 0, True) > dPrevDate Then dPrevDate = xNullFunctions.dNull(row1("Date"), 0, True)
                            If iCountCL <= 23 Then Exit For
                        Next
                    End If

                    ' Because the total starts at the folded amount, folded charges are still
                    ' counted even when no Previous Balance line is created in invoice mode.
                    dTotalAmount = dCombinedAmount
                    Dim arAL As New ArrayList
                    ' Sorting by SortOrder and then Date puts the previous-balance row first and
                    ' builds the running balance in date order; the Combined IS NULL filter skips
                    ' rows folded above.
                    For Each row As DataRow In ds.Tables("TransactionData").Select("ContactID = " & xNullFunctions.iNull(ContactID, 1, True) & " AND TAcctID = " & xNullFunctions.iNull(TAcctID, 1, True) & " AND UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1, True) & " AND Combined IS NULL", "SortOrder, Date")
                        Dim t As TransactionItem = Nothing
                        Dim bAddTransaction As Boolean = False
                        ' Rows with any SortOrder other than 1 or 2 match no Case and add neither
                        ' a line nor an amount.
                        Select Case xNullFunctions.iNull(row("SortOrder"), 0, True)
                            Case 1 'Previous Balance
                                bAddTransaction = True
                                ' In invoice mode no line is created here, so t stays Nothing and
                                ' nothing is added despite bAddTransaction being True.
                                If Not pPrintAsInvoice Then
                                    ' Each SortOrder 1 row resets the running total to its amount
                                    ' plus the folded charges, e.g. 500 + 120 = 620, which becomes
                                    ' both the line amount and the running balance.
                                    dTotalAmount = xNullFunctions.decNull(row("Amount"), 0, True, Nothing) + dCombinedAmount
                                    t = New TransactionItem
                                    t.TransactionDate = dPrevDate
                                    t.Amount = dTotalAmount
                                    t.Description = "Previous Balance"
                                    t.LineType = ""
                                    t.RunningBalance = dTotalAmount
                                End If

                            Case 2
                                ' Invoice mode uses the still-open part of the charge rather than
                                ' its full amount; the Object returned by IIf is converted to
                                ' Decimal here.
                                Dim dAmt As Decimal = IIf(pPrintAsInvoice, xNullFunctions.decNull(row("OpenAmount"), 0, True, Nothing), xNullFunctions.decNull(row("Amount"), 0, True, Nothing))
                                dTotalAmount += dAmt
                                t = New TransactionItem
                                t.TransactionDate = xNullFunctions.dNull(row("Date"), 0, True)
                                t.Amount = dAmt
                                t.Description = ClearStringOfSpecialChars(xNullFunctions.sNull(row("Description"), 0, True))

                                t.RunningBalance = dTotalAmount
                                ' Positive amounts print as CHARGE. Negative amounts count toward
                                ' dTotalAmount in both modes but print as PAYMENT only outside
                                ' invoice mode. Zero amounts get no line type and are not printed.
                                If dAmt > 0 Then
                                    t.LineType = "CHARGE"
                                    bAddTransaction = True
                                ElseIf dAmt < 0 Then
                                    t.LineType = "PAYMENT"
                                    bAddTransaction = Not pPrintAsInvoice
                                End If
                        End Select

                        If bAddTransaction And Not t Is Nothing Then
                            arAL.Add(t)
                        End If
                    Next
                    ' The final running balance is stored here, and the zero-balance and min/max
                    ' checks at the end test this same value.
                    arFileItems.Add(dTotalAmount)               'Position 11
                    arFileItems.Add(dueDate)                    'Position 12
                    arFileItems.Add("")                         'Position 13
                    arFileItems.Add("S")                        'Position 14
                    arFileItems.Add("")                         'Position 15
                    arFileItems.Add("")                         'Position 16
                    arFileItems.Add("")                         'Position 17
                    arFileItems.Add("")                         'Position 18
                    arFileItems.Add("")                         'Position 19

                    Dim iLine As Integer = 0
                    For Each t As TransactionItem In arAL
                        Dim sTotalWord As String = ""

                        ' Each line is the date, line type, description and amount joined by
                        ' single spaces, and an empty part drops together with its space. The
                        ' Previous Balance line has no type, so it reads date, "Previous Balance",
                        ' amount.
                        sTotalWord = t.TransactionDate.ToShortDateString & " "
                        sTotalWord = sTotalWord & t.LineType & If(t.LineType = "", "", " ")
                        sTotalWord = sTotalWord & t.Description & If(t.Description = "", "", " ")
                        ' The amount is formatted by Functions.FormatCurrency with two decimals
                        ' and a "$" symbol argument.
                        sTotalWord = sTotalWord & Functions.FormatCurrency(t.Amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
                        arFileItems.Add(sTotalWord)      'Position 20,21,22
                        iLine = iLine + 1
                    Next

                    ' The QR slot is added only when the client row's IncludeQRCodeStatements
                    ' reads "true" in any letter case and the account is not ACH.
                    If xNullFunctions.sNull(rClientData("IncludeQRCodeStatements"), 0, True).ToLower = "true" AndAlso bIsACHAccount = False Then
                        ' The header holds 19 items, so padding to 21 places the URL at position
                        ' 22 only when at most two transaction lines were written; with more lines
                        ' the URL follows the last line.
                        Do While arFileItems.Count < 21
                            arFileItems.Add("")
                        Loop

                        ' A missing request or account match leaves the slot empty.
                        arFileItems.Add(qrRequest.FirstOrDefault(Function(x) x.RequestGuid = rClientData("RequestGuid"))?.Accounts.FirstOrDefault(Function(y) y.AccountNumber = sAcctNumber)?.QrUrl)  'Position 22

                    End If

                    'Fill out empty lines
                    For i As Integer = iLine To 23
                        ' This adds 24 minus iLine blanks, e.g. 5 lines give 19 blanks. Without
                        ' the QR slot and with at most 24 lines, the list therefore always ends at
                        ' 43 items.
                        arFileItems.Add("")
                    Next
                    ' This is re-checked on the printed total, which can differ from the raw sum
                    ' above, for example in invoice mode where OpenAmount is used.
                    If dTotalAmount = 0 And Not ZeroBalanceStatements Then bAddStatement = False
                    ' With bLimit set, totals outside the range dMin to dMax are dropped, and
                    ' values equal to either bound are kept.
                    If bLimit Then If dTotalAmount < dMin Or dTotalAmount > dMax Then bAddStatement = False
                End If
            Catch ex As Exception
                ' Only the message text is returned, and arFileItems may be left partly filled.
                eMsg = ex.Message
                Return False
            End Try

            ' This runs for every call that reaches it, including calls whose bAddStatement was
            ' cleared at the end.
            iCount = iCount + 1
            Return True
        Catch ex As Exception
            ' Only exceptions raised outside the inner handler reach here; they are passed to
            ' MethodTimeLogger.Fault and rethrown.
            LoggingService.MethodTimeLogger.Fault(Me.GetType().GetMethod("PrintStatementByPeriodForBankACountBAM080081", New System.Type() {GetType(Boolean), GetType(Common_Objects.Bank), GetType(String), GetType(String), GetType(Integer), GetType(String), GetType(String), GetType(String), GetType(String), GetType(String), GetType(Integer), GetType(Date), GetType(Date), GetType(Date), GetType(Integer), GetType(Decimal), GetType(Decimal), GetType(Boolean), GetType(Integer).MakeByRefType(), GetType(String), GetType(String), GetType(Integer), GetType(DataSet), GetType(ArrayList).MakeByRefType(), GetType(ArrayList).MakeByRefType(), GetType(Decimal), GetType(Decimal), GetType(Boolean), GetType(Boolean).MakeByRefType(), GetType(Integer), GetType(String).MakeByRefType(), GetType(List(Of Common_Objects.QRRequest)), GetType(Boolean), GetType(Boolean)}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Me.GetType().GetMethod("PrintStatementByPeriodForBankACountBAM080081", New System.Type() {GetType(Boolean), GetType(Common_Objects.Bank), GetType(String), GetType(String), GetType(Integer), GetType(String), GetType(String), GetType(String), GetType(String), GetType(String), GetType(Integer), GetType(Date), GetType(Date), GetType(Date), GetType(Integer), GetType(Decimal), GetType(Decimal), GetType(Boolean), GetType(Integer).MakeByRefType(), GetType(String), GetType(String), GetType(Integer), GetType(DataSet), GetType(ArrayList).MakeByRefType(), GetType(ArrayList).MakeByRefType(), GetType(Decimal), GetType(Decimal), GetType(Boolean), GetType(Boolean).MakeByRefType(), GetType(Integer), GetType(String).MakeByRefType(), GetType(List(Of Common_Objects.QRRequest)), GetType(Boolean), GetType(Boolean)}), sw.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Function

    ''' <summary>
    ''' Maps a TAcctID to its display number. New style looks it up in the system T-account list and
    ''' falls back to the plain ID; old style pads a one-character ID to two, e.g. 7 gives "07" and
    ''' 12 stays "12".
    ''' </summary>
    Friend Function GetTAcctNumber(ByVal TAcctID As Integer, ByVal NewStyle As Boolean) As String

        LoggingService.MethodTimeLogger.Enter(Me.GetType().GetMethod("GetTAcctNumber", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Integer), GetType(Boolean)}, Nothing), "AR.Statements.Generation", New Object() {TAcctID, NewStyle}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim str As String = ""

            If NewStyle = True Then
                ' The list is cached on the instance and created before the query runs, so a
                ' failed fill leaves it empty, later calls do not query again, and every new-style
                ' lookup then falls back to the plain ID.
                If (mARTAcctObjects Is Nothing) Then
                    mARTAcctObjects = New ArrayList()

                    str = "EXEC [GetSystemTAccts]"
                    Dim ds2 As DataSet = New DataSet()

                    Dim err As String = ""
                    ' Rows are read only when DT.SelectFill returns True, and err is not examined.
                    If (DT.SelectFill(str, "TAcct", ds2, err)) Then
                        For Each r As DataRow In ds2.Tables("TAcct").Rows
                            ' Each row becomes a ComboObj built from its TAcctID and SystemTAcctID
                            ' columns.
                            Dim co As SharedObjects.ComboObj = New SharedObjects.ComboObj(xNullFunctions.iNull(r("TAcctID"), 0, True), xNullFunctions.sNull(r("SystemTAcctID"), 0, True))
                            Me.mARTAcctObjects.Add(co)
                        Next
                    End If
                End If

                ' The first entry whose ID equals TAcctID wins, and its Text is returned.
                For Each co As SharedObjects.ComboObj In Me.mARTAcctObjects

                    If co.ID = TAcctID Then
                        str = co.Text
                        Return str
                    End If
                Next
                ' When nothing matches, the plain ID is returned without the old-style padding.
                str = TAcctID.ToString()
            Else
                Dim s As String = TAcctID.ToString()

                ' Only one-character strings are padded, so 0 to 9 gain a leading zero, while
                ' negative numbers and values of 10 or more pass unchanged.
                If (s.Length = 1) Then
                    str = "0" & s
                Else
                    str = s
                End If
            End If

            Return str
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Me.GetType().GetMethod("GetTAcctNumber", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Integer), GetType(Boolean)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Me.GetType().GetMethod("GetTAcctNumber", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Integer), GetType(Boolean)}, Nothing), sw.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Function

    Partial Friend NotInheritable Class ae
        Public lu As Integer
        Public lx As String
    End Class

    ''' <summary>
    ''' Removes every carriage return and line feed so a description fits on one statement line; no
    ''' space is inserted, so "Late", CR LF, "fee" becomes "Latefee".
    ''' </summary>
    Private Function ClearStringOfSpecialChars(ByVal str As String) As String
        LoggingService.MethodTimeLogger.Enter(Me.GetType().GetMethod("ClearStringOfSpecialChars", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String)}, Nothing), "AR.Statements.Generation", New Object() {str}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            If str.Contains(vbCr) Or str.Contains(vbLf) Or str.Contains(vbCrLf) Then
                str = str.Replace(vbCr, "")
                str = str.Replace(vbLf, "")
                str = str.Replace(vbCrLf, "")
            End If
            Return str
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Me.GetType().GetMethod("ClearStringOfSpecialChars", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Me.GetType().GetMethod("ClearStringOfSpecialChars", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String)}, Nothing), sw.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Function
End Class
