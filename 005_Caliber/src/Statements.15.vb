Imports Caliber.Common_Objects

Partial Public Class Statements
    ''' <summary>
    ''' Builds one account's statement record into arFileItems, which is replaced with a new list
    ''' rather than appended to. Returns False with eMsg set when building fails. Returns True when
    ''' the account is skipped, and then bAddStatement is False. Returns True when a record is
    ''' built, but bAddStatement may still come back False.
    ''' </summary>
    Public Function PrintStatementByPeriodForBankACountBAM080051CP(ByVal bDoubleNames As Boolean, ByVal CurBank As Common_Objects.Bank, ByVal BACClientCodeSuffix As String, ByVal ClientCode As String, ByVal iClientID As Integer, ByVal RemitAddress1 As String, ByVal RemitAddress2 As String, ByVal RemitCity As String, ByVal RemitState As String, ByVal RemitZip As String, ByVal UnitAccountID As Integer, ByVal prevDate As DateTime, ByVal curDate As DateTime, ByVal dueDate As DateTime, ByVal DaysLateForFeeCharge As Integer, ByVal LateFeeFixed As Decimal, ByVal LateFeePercentage As Decimal, ByVal ZeroBalanceStatements As Boolean, ByRef iCount As Integer, ByVal sClientNoteString As String, ByVal sMgmtCoNote As String, ByVal TAcctID As Integer, ByVal ds As DataSet, ByRef arFileItems As ArrayList, ByRef arMessages As ArrayList, ByVal dMin As Decimal, ByVal dMax As Decimal, ByVal bLimit As Boolean, ByRef bAddStatement As Boolean, ByVal ContactID As Integer, ByRef eMsg As String, ByVal qrRequest As List(Of Common_Objects.QRRequest), ByVal bIsACHAccount As Boolean, ByVal pPrintAsInvoice As Boolean) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Statements.Generation", New Object() {bDoubleNames, CurBank, BACClientCodeSuffix, ClientCode, iClientID, RemitAddress1, RemitAddress2, RemitCity, RemitState, RemitZip, UnitAccountID, prevDate, curDate, dueDate, DaysLateForFeeCharge, LateFeeFixed, LateFeePercentage, ZeroBalanceStatements, iCount, sClientNoteString, sMgmtCoNote, TAcctID, ds, arFileItems, arMessages, dMin, dMax, bLimit, bAddStatement, ContactID, eMsg, qrRequest, bIsACHAccount, pPrintAsInvoice}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim iItemsPrinted As Integer = 0

            With Me

                Try
                    Dim UnitRow As DataRow = Nothing

                    'First lets grab the Unit Contact info as we have already added it to the transaction dataset...

                    'Make sure we have a row...
                    bAddStatement = True

                    If ds.Tables("TransactionData") IsNot Nothing Then
                        'grabs the first row matching our Unit contact info...
                        Dim UnitRows() As DataRow = ds.Tables("TransactionData").Select("UnitAccountID = " & AlmeVo.iNull(UnitAccountID, 1, True) & " AND TAcctID = " & AlmeVo.iNull(TAcctID, 1, True) & "AND ContactID = " & AlmeVo.iNull(ContactID, 1, True))
                        ' Only the first matching row is kept; it supplies the account number,
                        ' names, address and QR flag.
                        For Each UnitRow In UnitRows
                            Exit For
                        Next
                    End If

                    'Do we add the statement?  Do we not care?
                    Dim dOpenBalance As Decimal = 0

                    'Check the open balance for these..    If the setting for zero balance statements is false and the open balance is zero...
                    For Each row As DataRow In ds.Tables("TransactionData").Select("UnitAccountID = " & AlmeVo.iNull(UnitAccountID, 1, True) & " AND TAcctID = " & AlmeVo.iNull(TAcctID, 1, True) & "AND ContactID = " & AlmeVo.iNull(ContactID, 1, True))
                        ' This sums every matching row, whatever its SortOrder. The amount due
                        ' printed below is a different total, so the two zero tests can disagree.
                        dOpenBalance += AlmeVo.decNull(row.Item("Amount"), 0, True, Nothing)
                    Next

                    If dOpenBalance = 0 And Not ZeroBalanceStatements = True Then
                        bAddStatement = False
                        ' An early skip returns before iCount is incremented, so skipped accounts
                        ' are not counted.
                        Return True
                    End If

                    GetLateDate(dueDate, DaysLateForFeeCharge)

                    If Not UnitRow Is Nothing Then

                        Dim acctnumber As String = GetAccountNumber(iClientID, CurBank, AlmeVo.sNull(UnitRow.Item("AccountNumber"), 0, True), TAcctID, False)

                        'Adding in the statement messages into the statement file,  rather than after
                        arFileItems = New ArrayList
                        ' Lets the Windows Forms message loop run so the UI keeps responding
                        ' during a batch, which means UI event handlers can run at this point.
                        Application.DoEvents()

                        'Statement File requires in this order.
                        '   1. BAC Client Code
                        '   2. Account Number
                        '   3. Name
                        '   4. InCareOf...
                        '   5-8. Address Lines1-4

                        'The first lines should always be bank acount name and bank account number...
                        arFileItems.Add(BACClientCodeSuffix)
                        ' The record is positional. The file reader expects these first fields in
                        ' exactly the order listed above, so inserting or dropping an Add shifts
                        ' every later field.
                        arFileItems.Add(acctnumber)

                        'The first two lines in the Address block should be the statement names - first line is the orig contact that we want to pass in...
                        ' If the option is selected to print both names, then we should not pass in the first / last name of the data row, orig contact names are in 
                        ' XLNames and the other contacts are in InCare Of...  Just need to flip these out.
                        If bDoubleNames = True Then
                            'If we have an Entity or CompanyName, print that...
                            If AlmeVo.sNull(UnitRow.Item("r_Entity"), 0, True) <> "" Then
                                arFileItems.Add(AlmeVo.sNull(UnitRow.Item("r_Entity"), 0, True))
                            Else
                                arFileItems.Add(AlmeVo.sNull(UnitRow.Item("r_FirstName") & " " & UnitRow.Item("r_LastName"), 0, True))
                            End If
                            ' With double names, the second name line replaces InCareOf.
                            arFileItems.Add(AlmeVo.sNull(UnitRow.Item("r_FirstName2") & " " & UnitRow.Item("r_LastName2"), 0, True))
                        Else
                            'If we have an Entity or CompanyName, print that...
                            If AlmeVo.sNull(UnitRow.Item("r_Entity"), 0, True) <> "" Then
                                arFileItems.Add(AlmeVo.sNull(UnitRow.Item("r_Entity"), 0, True))
                            Else
                                arFileItems.Add(AlmeVo.sNull(UnitRow.Item("r_FirstName") & " " & UnitRow.Item("r_LastName"), 0, True))
                            End If
                            arFileItems.Add(AlmeVo.sNull(UnitRow.Item("r_InCareOf"), 0, True))
                        End If

                        ' The unit number gets a leading space only when present, e.g. "12 Oak St"
                        ' and "4B" give "12 Oak St 4B", and a blank unit number adds nothing.
                        arFileItems.Add(AlmeVo.sNull(UnitRow.Item("r_Address1"), 0, True) & IIf(AlmeVo.sNull(UnitRow.Item("r_UnitNumber"), 0, True) = "", "", " " & AlmeVo.sNull(UnitRow.Item("r_UnitNumber"), 0, True)))
                        arFileItems.Add(AlmeVo.sNull(UnitRow.Item("r_Address2"), 0, True))
                        ' City, state and zip become "Springfield, IL  62701", with two spaces
                        ' before the zip.
                        arFileItems.Add(AlmeVo.sNull(UnitRow.Item("r_City"), 0, True) & ", " & AlmeVo.sNull(UnitRow.Item("r_State"), 0, True) & "  " & AlmeVo.sNull(UnitRow.Item("r_ZipCode"), 0, True))
                        'Country is not used on this form.
                        arFileItems.Add("")
                        arFileItems.Add("")
                        arFileItems.Add("")

                        Dim iCurrentTotalRowCount As Integer
                        Dim tMaxTransDate As Date

                        Dim cURRow As DataRow

                        'Running total for running balance column...
                        Dim rbLastRBCalc As Decimal = 0

                        'Remaining balance, used for enforcing categories...
                        tMaxTransDate = prevDate

                        iCurrentTotalRowCount = 0

                        'Need to add special roll up of lines that have more than 23 rows...
                        If Not ds.Tables("TransactionData").Columns.Contains("Combined") Then
                            ' The column is added to the shared table and stays there. Rows marked
                            ' in one call remain excluded for later calls on the same DataSet.
                            ds.Tables("TransactionData").Columns.Add("Combined", GetType(String))
                        End If

                        ' This counts SortOrder 1 and 2 rows; SortOrder 3 rows never become lines.
                        iCurrentTotalRowCount = ds.Tables("TransactionData").Select("ContactID = " & AlmeVo.iNull(ContactID, 1, True) & " AND TAcctID = " & AlmeVo.iNull(TAcctID, 1, True) & " AND UnitAccountID = " & AlmeVo.iNull(UnitAccountID, 1, True) & " AND SortOrder <> 3", "SortOrder").Length


                        If iCurrentTotalRowCount > 23 Then
                            Dim dSum As Decimal = 0
                            For Each cURRow In ds.Tables("TransactionData").Select("ContactID = " & AlmeVo.iNull(ContactID, 1, True) & " AND TAcctID = " & AlmeVo.iNull(TAcctID, 1, True) & " AND UnitAccountID = " & AlmeVo.iNull(UnitAccountID, 1, True) & " AND SortOrder = 1", "SortOrder")
                                dSum += AlmeVo.decNull(cURRow.Item("Amount"), 0, True, Nothing)
                                iCurrentTotalRowCount -= 1
                            Next

                            ' Rows are taken oldest first, so the oldest activity is what gets
                            ' folded away.
                            For Each cURRow In ds.Tables("TransactionData").Select("ContactID = " & AlmeVo.iNull(ContactID, 1, True) & " AND TAcctID = " & AlmeVo.iNull(TAcctID, 1, True) & " AND UnitAccountID = " & AlmeVo.iNull(UnitAccountID, 1, True) & " AND SortOrder = 2", "Date")
                                'As long as we encounter rows that are not... create our new row and keep going.
                                dSum += AlmeVo.decNull(cURRow.Item("Amount"), 0, True, Nothing)
                                rbLastRBCalc += IIf(pPrintAsInvoice, AlmeVo.decNull(cURRow.Item("OpenAmount"), 0, True, Nothing), AlmeVo.decNull(cURRow.Item("Amount"), 0, True, Nothing))
                                iCurrentTotalRowCount -= 1
                                ' Marked rows are dropped by the "Combined IS NULL" filter below,
                                ' so they print no line; their amounts start the running balance.
                                cURRow("Combined") = "X"

                                If AlmeVo.dNull(cURRow.Item("Date"), 0, True) > tMaxTransDate Then
                                    ' The latest folded date becomes the date shown on the
                                    ' Previous Balance line.
                                    tMaxTransDate = AlmeVo.dNull(cURRow.Item("Date"), 0, True)
                                End If

                                ' The test comes after marking, so every pass marks at least one
                                ' row.
                                If iCurrentTotalRowCount <= 23 Then
                                    Exit For
                                End If
                            Next

                        End If

                        Dim objTransList As New ArrayList
                        Dim tData As TransactionItem
                        ' Sorting by SortOrder puts the SortOrder 1 row first, so the running
                        ' balance starts from it. Rows with any other SortOrder produce no line
                        ' and no balance change.
                        For Each cURRow In ds.Tables("TransactionData").Select("ContactID = " & AlmeVo.iNull(ContactID, 1, True) & " AND TAcctID = " & AlmeVo.iNull(TAcctID, 1, True) & " AND UnitAccountID = " & AlmeVo.iNull(UnitAccountID, 1, True) & " AND Combined IS NULL", "SortOrder, Date")
                            tData = Nothing

                            Dim bValid As Boolean = False

                            Dim iRowKey As Object = AlmeVo.iNull(cURRow.Item("SortOrder"), 0, True)
                            If iRowKey = 1 Then
                                bValid = True
                                ' In invoice mode there is no Previous Balance line and the
                                ' running balance starts at the folded open amounts.
                                If Not pPrintAsInvoice Then
                                    rbLastRBCalc += AlmeVo.decNull(cURRow.Item("Amount"), 0, True, Nothing)

                                    tData = New TransactionItem
                                    tData.TransactionDate = tMaxTransDate
                                    tData.Amount = rbLastRBCalc
                                    tData.Description = "Previous Balance"
                                    tData.LineType = ""
                                    tData.RunningBalance = rbLastRBCalc
                                End If
                            ElseIf iRowKey = 2 Then

                                ' Invoice mode uses the row's open amount instead of its full
                                ' amount.
                                Dim dAmount As Decimal = IIf(pPrintAsInvoice, AlmeVo.decNull(cURRow.Item("OpenAmount"), 0, True, Nothing), AlmeVo.decNull(cURRow.Item("Amount"), 0, True, Nothing))


                                rbLastRBCalc = rbLastRBCalc + dAmount

                                tData = New TransactionItem
                                tData.TransactionDate = AlmeVo.dNull(cURRow.Item("Date"), 0, True)
                                tData.Amount = dAmount

                                tData.Description = ClearStringOfSpecialChars(AlmeVo.sNull(cURRow.Item("Description"), 0, True))

                                tData.RunningBalance = rbLastRBCalc


                                ' A zero amount leaves bValid False, so it prints no line.
                                If dAmount > 0 Then
                                    'This is a charge... 
                                    tData.LineType = "CHARGE"
                                    bValid = True
                                ElseIf dAmount < 0 Then
                                    'This is a payment..
                                    tData.LineType = "PAYMENT"
                                    ' In invoice mode payments are hidden, but they were already
                                    ' added to rbLastRBCalc, so they still reduce the amount due.
                                    bValid = Not pPrintAsInvoice
                                End If

                            End If

                            If bValid And tData IsNot Nothing Then
                                objTransList.Add(tData)
                            End If
                        Next

                        ' The amount due is the last running balance: the previous balance with the
                        ' folded rows plus every unfolded SortOrder 2 amount.
                        arFileItems.Add(rbLastRBCalc) 'dAmountDue
                        arFileItems.Add(dueDate) ' dDueDate
                        arFileItems.Add("")

                        'One of the columns is supposed to be an S for transaction data detail.
                        ' And here is where we put in an empty value for all the following columns...
                        arFileItems.Add("S")
                        arFileItems.Add("")
                        arFileItems.Add("")
                        arFileItems.Add("")
                        arFileItems.Add("")
                        arFileItems.Add("")

                        '
                        ' Get the current activity time period and list those lines next
                        '
                        iItemsPrinted = 0
                        For Each curTrans As TransactionItem In objTransList
                            Dim rowString As String = ""

                            rowString = curTrans.TransactionDate.ToShortDateString() & " "
                            ' The type and the description each get a trailing space only when
                            ' non-empty, so the Previous Balance line has no double space.
                            rowString &= curTrans.LineType & IIf(curTrans.LineType = "", "", " ")
                            rowString &= curTrans.Description & IIf(curTrans.Description = "", "", " ")

                            rowString += Functions.FormatCurrency(curTrans.Amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
                            arFileItems.Add(rowString)
                            iItemsPrinted += 1

                        Next

                        'Add in the QR Code
                        If AlmeVo.sNull(UnitRow.Item("IncludeQRCodeStatements"), 0, True).ToLower = "true" AndAlso bIsACHAccount = False Then
                            ' The QR Code could not be calculated earlier if it was based on the account balance...
                            'Adding this as a fix, but requesting an INI setting to make sure this has no effect on any internal processes.
                            While arFileItems.Count < 21
                                ' This padding puts the QR link at index 21 only when fewer than
                                ' two lines were printed. Otherwise the link lands right after the
                                ' last printed line.
                                arFileItems.Add("")
                            End While

                            ' If no request matches, the slot stays empty.
                            arFileItems.Add(qrRequest.Where(Function(q) q.Account.AccountNumber.Equals(AlmeVo.sNull(UnitRow.Item("AccountNumber")))).FirstOrDefault?.Accounts.OrderByDescending(Function(o) o.Amount = rbLastRBCalc).FirstOrDefault?.QrUrl)
                        End If

                        'Fill in the unused transaction spaces with spaces.
                        For iDataRow As Integer = iItemsPrinted To 23
                            arFileItems.Add("")
                        Next

                        'Just set the add statement to false so we don't print it if there are no activity lines...
                        'BUT What if there are no previous statements...
                        If rbLastRBCalc = 0 And Not ZeroBalanceStatements = True Then
                            bAddStatement = False
                        End If

                        'Min Max Test...
                        If bLimit Then
                            'Check to see if we fit the Min/Max window..
                            If rbLastRBCalc < dMin Or rbLastRBCalc > dMax Then
                                bAddStatement = False
                            End If
                        End If

                    End If
                Catch ex As Exception
                    ' Errors while building return False with eMsg set and are not logged by the
                    ' Fault call below. iCount is not incremented.
                    eMsg = ex.Message
                    Return False
                End Try

                ' This point is reached even when bAddStatement was set False above, so iCount
                ' counts those accounts too.
                iCount += 1
                Return True
            End With
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try

    End Function
End Class
