' Builds one fixed-layout statement record for a single unit account, TAcct and contact from the
' TransactionData table of the supplied DataSet, and returns it through arFileItems. The first
' matching row supplies the recipient and address fields. The summed amounts decide whether a
' zero-balance statement is skipped. When more than 23 non-SortOrder-3 rows would print, the
' oldest SortOrder 2 rows are folded into the previous balance and flagged in a Combined column.
' The remaining rows become formatted transaction lines, an optional QR URL is placed, blanks pad
' the record, and bAddStatement, iCount and eMsg report the outcome.
Imports System.Collections.Generic
Imports Caliber.DAL
Imports Serilog
Imports Common_Objects
Imports AlmeVo.xNullFunctions
Imports MethodTimer

Partial Public Class Statements

#Region "Print Statements - By Period - For Bank A - Count BAM08005"
    ''' <summary>
    ''' Returns False only when an exception is caught, with its message in eMsg; otherwise it
    ''' returns True and bAddStatement says whether the caller should keep the record. The Time
    ''' attribute from MethodTimer times each call under the given label.
    ''' </summary>
    <Time("AR.Statements.Generation")>
    Public Function PrintStatementByPeriodForBankACountBAM08005(ByVal bDoubleNames As Boolean, ByVal CurBank As Common_Objects.Bank, ByVal BACClientCodeSuffix As String, ByVal ClientCode As String, ByVal iClientID As Integer, ByVal RemitAddress1 As String, ByVal RemitAddress2 As String, ByVal RemitCity As String, ByVal RemitState As String, ByVal RemitZip As String, ByVal UnitAccountID As Integer, ByVal prevDate As Date, ByVal curDate As Date, ByVal dueDate As Date, ByVal DaysLateForFeeCharge As Integer, ByVal LateFeeFixed As Decimal, ByVal LateFeePercentage As Decimal, ByVal ZeroBalanceStatements As Boolean, ByRef iCount As Integer, ByVal sClientNoteString As String, ByVal sMgmtCoNote As String, ByVal TAcctID As Integer, ByVal ds As DataSet, ByRef arFileItems As ArrayList, ByRef arMessages As ArrayList, ByVal dMin As Decimal, ByVal dMax As Decimal, ByVal bLimit As Boolean, ByRef bAddStatement As Boolean, ByVal ContactID As Integer, ByRef eMsg As String, ByVal qrRequest As List(Of QRRequest), ByVal bIsACHAccount As Boolean, ByVal pPrintAsInvoice As Boolean) As Boolean
            Try
                ' Initialization Variables
                Dim row As DataRow = Nothing
                ' Defaults to keeping the statement; each later check can only turn it off.
                bAddStatement = True

                ' Code so does not skip clients that have straight 0 balance (NO entries)
                If ds.Tables("TransactionData") IsNot Nothing Then
                    ' If nothing matches, row stays Nothing and the record-building block below is
                    ' skipped, though the call still returns True.
                    Dim rowArray() As DataRow = ds.Tables("TransactionData").Select("UnitAccountID = " & iNull(UnitAccountID, 1) & " AND TAcctID = " & iNull(TAcctID, 1) & "AND ContactID = " & iNull(ContactID, 1))

                    For Each row In rowArray
                        Exit For
                    Next 'getting first row sent to us - as all same data should be (client level only info - filtered on TAcct / Unit / C ID 
                End If
                ' End of code 1

                Dim totalBalance As Decimal = 0.0
                ' Sums Amount over every matching row, SortOrder 3 included, as a quick test
                ' before any fields are built.
                For Each row2 As DataRow In ds.Tables("TransactionData").Select("UnitAccountID = " & iNull(UnitAccountID, 1) & " AND TAcctID = " & iNull(TAcctID, 1) & "AND ContactID = " & iNull(ContactID, 1))
                    totalBalance += decNull(row2("Amount"))
                Next
                ' Returning here leaves arFileItems untouched and skips the iCount increment at
                ' the end.
                If totalBalance = 0D And Not ZeroBalanceStatements Then
                    bAddStatement = False
                    Return True
                End If
                Dim LateDate As String = GetLateDate(dueDate, DaysLateForFeeCharge)
                If Not row Is Nothing Then
                    ' AcctNum is kept in a variable because the QR lookup below matches on it.
                    Dim AcctNum As String = GetAccountNumber(iClientID, CurBank, sNull(row("AccountNumber")), TAcctID, False)
                    arFileItems = New ArrayList
                    ' Lets the Windows Forms message loop run between statements so the UI stays
                    ' responsive.
                    Application.DoEvents()
                    arFileItems.Add(BACClientCodeSuffix) '1
                    arFileItems.Add(AcctNum) '2
                    ' Field 3 prefers the entity name over first and last name; field 4 holds the
                    ' second owner's name when bDoubleNames is set, otherwise the in-care-of line.
                    If bDoubleNames Then
                        If sNull(row("r_Entity")) <> "" Then
                            arFileItems.Add(sNull(row("r_Entity"))) '3
                        Else
                            arFileItems.Add(sNull(row("r_FirstName") & " " & row("r_LastName"))) '3
                        End If
                        arFileItems.Add(sNull(row("r_FirstName2") & " " & row("r_LastName2"))) '4
                    Else
                        If sNull(row("r_Entity")) <> "" Then
                            arFileItems.Add(sNull(row("r_Entity"))) '3
                        Else
                            arFileItems.Add(sNull(row("r_FirstName") & " " & row("r_LastName"))) '3
                        End If
                        arFileItems.Add(sNull(row("r_InCareOf")))   '4
                    End If
                    ' The unit number is appended after a space only when present, e.g. "12 Main
                    ' St" with unit "4B" gives "12 Main St 4B".
                    arFileItems.Add(sNull(row("r_Address1")) & IIf(sNull(row("r_UnitNumber")) = "", "", " " & sNull(row("r_UnitNumber")))) '5
                    arFileItems.Add(sNull(row("r_Address2"))) '6
                    arFileItems.Add(sNull(row("r_City")) & ", " & sNull(row("r_State")) & "  " & sNull(row("r_ZipCode"))) '7
                    arFileItems.Add("") '8
                    arFileItems.Add("") '9
                    arFileItems.Add("") '10


                    ' PreviousBalance also serves as the running balance, so by the end it holds
                    ' the total printed in field 11 and tested by the checks at the bottom.
                    Dim PreviousBalance As Decimal = 0
                    Dim PreviousBalanceDate As Date = prevDate
                    ' Needs to be based of earliest transaction unpaid
                    Dim iCount2 As Integer = 0
                    ' The Combined column is added on first use and stays on the shared table;
                    ' rows marked X here stay marked for any later call that reads the same
                    ' DataSet.
                    If Not ds.Tables("TransactionData").Columns.Contains("Combined") Then ds.Tables("TransactionData").Columns.Add("Combined", GetType(String))
                    ' Counts the rows that could print a line; SortOrder 3 rows never do.
                    iCount2 = ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1) & " AND TAcctID = " & iNull(TAcctID, 1) & " AND UnitAccountID = " & iNull(UnitAccountID, 1) & " AND SortOrder <> 3", "SortOrder").Length

                    ' Example: 30 countable rows including one SortOrder 1 row gives 29 after the
                    ' first loop, then the six oldest SortOrder 2 rows are combined, leaving 23.
                    If iCount2 > 23 Then
                        Dim dDiff As Decimal = 0
                        For Each row2 As DataRow In ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1) & " AND TAcctID = " & iNull(TAcctID, 1) & " AND UnitAccountID = " & iNull(UnitAccountID, 1) & " AND SortOrder = 1", "SortOrder")
                            dDiff = decNull(row2("Amount"))
                            iCount2 -= 1
                        Next
                        ' add up the last items and mark them combined

                        For Each row2 As DataRow In ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1) & " AND TAcctID = " & iNull(TAcctID, 1) & " AND UnitAccountID = " & iNull(UnitAccountID, 1) & " AND SortOrder = 2", "Date")
                            dDiff += decNull(row2("Amount"))
                            ' In invoice mode the open amount, not the full amount, rolls into the
                            ' previous balance.
                            PreviousBalance += IIf(pPrintAsInvoice, decNull(row2("OpenAmount")), decNull(row2("Amount")))
                            iCount2 -= 1
                            row2("Combined") = "X"
                            ' The previous-balance line is dated at the newest combined row rather
                            ' than at prevDate.
                            If dNull(row2("Date")) > PreviousBalanceDate Then
                                PreviousBalanceDate = dNull(row2("Date"))
                            End If
                            ' The test follows the decrement, so combining stops as soon as 23
                            ' rows remain.
                            If iCount2 <= 23 Then
                                Exit For
                            End If
                        Next
                    End If
                    Dim alTemp As New ArrayList
                    ' Combined rows are excluded, and sorting by SortOrder puts the
                    ' previous-balance row first so the running balance builds in print order.
                    For Each row2 As DataRow In ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1) & " AND TAcctID = " & iNull(TAcctID, 1) & " AND UnitAccountID = " & iNull(UnitAccountID, 1) & " AND Combined IS NULL", "SortOrder, Date")
                        Dim ti As TransactionItem = Nothing
                        Dim bIncludeInList As Boolean = False
                        ' SortOrder 3 rows match no case, so ti stays Nothing and they add neither
                        ' a line nor an amount.
                        Select Case iNull(row2("SortOrder"))
                            Case 1
                                ' populate the previous balance field
                                bIncludeInList = True
                                ' In invoice mode the previous-balance row is not printed and the
                                ' running balance starts at the combined open amounts.
                                If Not pPrintAsInvoice Then
                                    PreviousBalance += decNull(row2("Amount"))

                                    ti = New TransactionItem
                                    ti.TransactionDate = PreviousBalanceDate
                                    ti.Amount = PreviousBalance
                                    ti.Description = "Previous Balance"
                                    ti.LineType = ""
                                    ti.RunningBalance = PreviousBalance
                                End If
                            Case 2
                                ' Chosen the same way as for combined rows: OpenAmount in invoice
                                ' mode, Amount otherwise.
                                Dim Amt As Decimal = IIf(pPrintAsInvoice, decNull(row2("OpenAmount")), decNull(row2("Amount")))
                                PreviousBalance += Amt
                                ti = New TransactionItem
                                ti.TransactionDate = dNull(row2("Date"))
                                ti.Amount = Amt
                                ti.Description = ClearStringOfSpecialChars(sNull(row2("Description")))
                                ti.RunningBalance = PreviousBalance
                                ' A zero amount leaves bIncludeInList False, so no line prints;
                                ' payments print only outside invoice mode.
                                If Amt > 0 Then
                                    ti.LineType = "CHARGE"
                                    bIncludeInList = True
                                ElseIf Amt < 0 Then
                                    ti.LineType = "PAYMENT"
                                    bIncludeInList = Not pPrintAsInvoice
                                End If
                        End Select
                        If bIncludeInList And Not ti Is Nothing Then
                            alTemp.Add(ti)
                        End If
                    Next

                    ' Field 11 is the final running balance after all combined and listed rows,
                    ' not the opening balance.
                    arFileItems.Add(PreviousBalance) '11
                    arFileItems.Add(dueDate) '12
                    arFileItems.Add("") '13
                    arFileItems.Add("S") '14
                    arFileItems.Add("") '15
                    arFileItems.Add("") '16
                    arFileItems.Add("") '17
                    arFileItems.Add("") '18
                    arFileItems.Add("") '19
                    ' Idx counts transaction lines, which start at field 20.
                    Dim Idx As Integer = 0
                    For Each ti As TransactionItem In alTemp
                        Dim sLine As String = ""
                        ' Each line is the short date, then the line type and the description,
                        ' each followed by a space only when non-empty, then the amount as
                        ' currency with two decimals; the previous-balance line has an empty type,
                        ' so its date runs straight into the description.
                        sLine = ti.TransactionDate.ToShortDateString & " "
                        sLine = sLine & ti.LineType & IIf(ti.LineType = "", "", " ")
                        sLine = sLine & ti.Description & IIf(ti.Description = "", "", " ")
                        sLine += Functions.FormatCurrency(ti.Amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
                        arFileItems.Add(sLine)
                        Idx += 1
                    Next

                    ' if has qr code on dist lvl insert empty lines and adds the QR line
                    ' left this one as is as no additional properties were used when returning QRCode url vs the dist class with account exclusions and limited property/dept/entity lvls
                    If sNull(row("IncludeQRCodeStatements")).ToLower = "true" AndAlso Not bIsACHAccount Then
                        ' Pads to 21 items so the URL lands in field 22, which only happens when
                        ' there are fewer than two transaction lines. Without a matching request
                        ' or account the slot stays empty.
                        Do While arFileItems.Count < 21
                            arFileItems.Add("")
                        Loop

                        ' Matches first on client ID, then on the account number built for field
                        ' 2.
                        arFileItems.Add(qrRequest.FirstOrDefault(Function(dist) dist.ClientID = iClientID)?.Accounts.FirstOrDefault(Function(pAccount) pAccount.AccountNumber = AcctNum)?.QrUrl)
                    End If

                    ' Adds 24 - Idx blanks; with five lines that is 19 blanks and 43 items without
                    ' a QR URL. When Idx exceeds 23, nothing is added.
                    For Idx2 As Integer = Idx To 23
                        arFileItems.Add("")
                    Next

                    ' Rechecked against the final balance, which can differ from the earlier total
                    ' because SortOrder 3 rows are left out and invoice mode uses open amounts.
                    If PreviousBalance = 0D And Not ZeroBalanceStatements Then
                        bAddStatement = False
                    End If
                    If bLimit Then
                        ' Both bounds are inclusive: a balance equal to dMin or dMax keeps the
                        ' statement.
                        If PreviousBalance < dMin Or PreviousBalance > dMax Then
                            bAddStatement = False
                        End If
                    End If
                End If
            Catch ex As Exception
                ' arFileItems may hold a partly built record here, and iCount is not incremented.
                eMsg = ex.Message
                Return False
            End Try

            ' Reached even when row was Nothing or bAddStatement was cleared by the checks above.
            iCount = iCount + 1
            Return True
	End Function
#End Region

End Class
