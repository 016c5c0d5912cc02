' Builds one account's statement for a third-party XML print file from the preloaded
' TransactionData table, filtered by unit account, TAcctID and contact. It sums the amounts to
' skip zero-balance accounts and takes the recipient details from the first matching row. When
' there are more than 24 detail lines, it folds the oldest charges into the previous balance. It
' then walks the remaining rows in SortOrder and Date order to produce running balances, totals
' and line items. Results go back through ByRef arguments: the xmlFileItems header, arLineItems,
' bAddStatement and iCount. It also adds a "Combined" column to the shared table and marks folded
' rows, and those marks stay on the rows after the call.
Imports APClasses
Imports AutoUpdaterDotNET
Imports Caliber.DataCore
Imports CommonObjects
Imports Common_Objects
Imports DataImport
Imports EO.Pdf
Imports AlmeVo
Imports Reports
Imports System.Drawing.Printing

Partial Public Class Statements

    ''' <summary>
    ''' Returns True on success, including when the statement is skipped. Returns False with eMsg
    ''' set when an exception occurs.
    ''' </summary>
    Public Function PrintStatementByPeriodForSouthDataXMLOutput(bDoubleNames As Boolean, CurBank As Common_Objects.Bank, SDINumber As String, MailCode As String, iClientID As Integer, RemitAddress1 As String, RemitAddress2 As String, RemitCity As String, RemitState As String, RemitZip As String,
                                                        UnitAccountID As Integer, prevDate As DateTime, curDate As DateTime, dueDate As DateTime,
                                                        DaysLateForFeeCharge As Integer, LateAmountFixed As Decimal, LateAmountPercentage As Decimal, ZeroBalanceStatements As Boolean, ByRef iCount As Integer,
                                                        sClientNoteString As String, sMgmtCoNote As String, TAcctID As Integer, ds As DataSet, ByRef xmlFileItems As ThirdPartyPrinting.SouthDataXMLStatementInfo, ByRef bAddStatement As Boolean,
                                                      ContactID As Integer, dMin As Decimal, dMax As Decimal, bLimit As Boolean, ByRef arLineItems As ArrayList, pPrintAsInvoice As Boolean, ByRef eMsg As String) As Boolean

        Try
            Dim row As DataRow = Nothing
            Dim retBalance As Decimal
            ' Starts as included; the zero-balance and limit checks below may clear it.
            bAddStatement = True

            If Not ds.Tables("TransactionData") Is Nothing Then
                ' The loop exits on its first pass, so row ends up as the first matching row, or
                ' Nothing when no row matches; it supplies every name and address field used
                ' below.
                Dim rows() As DataRow = ds.Tables("TransactionData").Select("UnitAccountID = " & iNull(UnitAccountID, 1) & " AND TAcctID = " & iNull(TAcctID, 1) & "AND ContactID = " & iNull(ContactID, 1))
                For Each row In rows
                    Exit For
                Next
            End If

            ' Total up Amount column and see if this account's balance is zero.  If so, we don't
            ' want to write out a statement because we're not supposed to send them zero-balance statements.

            retBalance = 0
            ' Sums Amount over all matching rows whatever their SortOrder, giving the account's
            ' net balance.
            Dim rows2() As DataRow = ds.Tables("TransactionData").Select("UnitAccountID = " & iNull(UnitAccountID, 1) & " AND TAcctID = " & iNull(TAcctID, 1) & "AND ContactID = " & iNull(ContactID, 1))
            For Each drRow2 As DataRow In rows2
                retBalance += decNull(drRow2("Amount"))
            Next

            ' For example, rows of +50 and -50 sum to 0, so the statement is dropped and the
            ' method returns before building items or incrementing iCount.
            If retBalance = 0 And ZeroBalanceStatements = False Then
                bAddStatement = False
                Return True
            End If

            Dim lateDate As Date = GetLateDate(dueDate, DaysLateForFeeCharge)

            If Not row Is Nothing Then

                Dim displayName1 As String = "", displayName2 As String = ""
                ' In both modes a non-empty entity name wins for the first line. Double-name mode
                ' puts the second owner on line two, while single mode lets r_DisplayName override
                ' first and last name and uses r_InCareOf for line two.
                If bDoubleNames = True Then
                    If sNull(row("r_Entity"), , True) <> "" Then
                        displayName1 = sNull(row("r_entity"), , True)
                    Else
                        displayName1 = sNull(row("r_FirstName"), , True) & " " & sNull(row("r_LastName"), , True)
                    End If
                    displayName2 = sNull(row("r_FirstName2"), , True) & " " & sNull(row("r_LastName2"), , True)
                Else
                    If sNull(row("r_Entity"), , True) <> "" Then
                        displayName1 = sNull(row("r_entity"), , True)
                    Else
                        displayName1 = sNull(row("r_FirstName"), , True) & " " & sNull(row("r_LastName"), , True)
                        If sNull(row("r_DisplayName"), , True) <> "" Then
                            displayName1 = sNull(row("r_DisplayName"), , True)
                        End If
                    End If
                    displayName2 = sNull(row("r_InCareOf"), , True)
                End If

                Dim zStatementDate As Date = curDate

                Dim runningTotal As Decimal = 0.0
                Dim transactionList As New ArrayList
                Dim zBeginDate As Date = prevDate
                Dim rowCnt As Integer = 0
                Dim foldedAmount As Decimal = 0.0

                ' The column is added to the shared table only once; rows marked "X" here are
                ' excluded later by the "Combined IS NULL" filter.
                If Not ds.Tables("TransactionData").Columns.Contains("Combined") = True Then
                    ds.Tables("TransactionData").Columns.Add("Combined", GetType(String))
                End If

                ' Counts the rows that can become statement lines; SortOrder 3 rows are not
                ' counted.
                rowCnt = ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1) & " AND TAcctID = " & iNull(TAcctID, 1) & " AND UnitAccountID = " & iNull(UnitAccountID, 1) & " AND SortOrder <> 3", "SortOrder").Length

                'most recent 24 lines
                If rowCnt > 24 Then

                    Dim DueAmount As Decimal = 0.0

                    ' SortOrder 1 rows hold the previous balance, so each one is taken out of the
                    ' count of detail lines.
                    Dim drRowsEnd() As DataRow = ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1) & " AND TAcctID = " & iNull(TAcctID, 1) & " AND UnitAccountID = " & iNull(UnitAccountID, 1) & " AND SortOrder = 1", "SortOrder")

                    For Each drRowEnd As DataRow In drRowsEnd
                        DueAmount = decNull(drRowEnd("Amount"))
                        rowCnt -= 1
                    Next

                    ' Folding works oldest first by Date until no more than 24 rows remain. For
                    ' example, 30 counted rows with one SortOrder 1 row leave 29, and folding the
                    ' five oldest SortOrder 2 rows brings that down to 24.
                    Dim rowsDue() As DataRow = ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1) & " AND TAcctID = " & iNull(TAcctID, 1) & " AND UnitAccountID = " & iNull(UnitAccountID, 1) & " AND SortOrder = 2", "Date")

                    For Each drRow As DataRow In rowsDue
                        DueAmount += decNull(drRow("Amount"))
                        ' Invoice mode folds OpenAmount rather than Amount, matching how line
                        ' amounts are chosen in the main loop.
                        foldedAmount += IIf(pPrintAsInvoice, decNull(drRow("OpenAmount")), decNull(drRow("Amount")))
                        rowCnt -= 1
                        drRow("Combined") = "X"

                        ' Moves the Previous Balance line's date to the latest folded row.
                        If dNull(drRow("Date")) > zBeginDate Then zBeginDate = dNull(drRow("Date"))
                        If rowCnt <= 24 Then Exit For
                    Next
                End If

                'do the rest here
                Dim beginBalance As Decimal = 0.0
                ' Seeding with the folded total keeps running balances correct in invoice mode,
                ' where no Previous Balance line resets it.
                runningTotal = foldedAmount
                Dim currentDebits As Decimal = 0.0
                Dim currentCredits As Decimal = 0.0
                Dim iamount As Decimal

                Dim rows() As DataRow = ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1) & " AND TAcctID = " & iNull(TAcctID, 1) & " AND UnitAccountID = " & iNull(UnitAccountID, 1) & " AND Combined IS NULL", "SortOrder, Date")

                For Each dr As DataRow In rows

                    ' Rows with any other SortOrder, such as 3, fall through with no effect.
                    Select Case iNull(dr("SortOrder"))
                        Case 1
                            If pPrintAsInvoice = False Then
                                ' Sorting by SortOrder first puts this reset ahead of the detail
                                ' rows. For example, an opening amount of 100 plus 40 folded gives
                                ' a Previous Balance of 140, and the running total restarts there.
                                runningTotal = decNull(dr("Amount")) + foldedAmount
                                Dim prevLine As New TransactionItem
                                prevLine.TransactionDate = zBeginDate
                                prevLine.Amount = decNull(dr("Amount")) + foldedAmount
                                prevLine.Description = "Previous Balance"
                                prevLine.LineType = ""
                                prevLine.RunningBalance = runningTotal
                                If dr.Table.Columns.Contains("RefNumber") = True Then
                                    prevLine.RefNum = sNull(dr("RefNumber"))
                                End If
                                beginBalance = decNull(dr("Amount")) + foldedAmount

                                transactionList.Add(prevLine)
                            End If
                        Case 2

                            ' In invoice mode only the unpaid portion of each charge counts toward
                            ' the totals.
                            iamount = IIf(pPrintAsInvoice = True, decNull(dr("OpenAmount")), decNull(dr("Amount")))
                            runningTotal += iamount

                            Dim trans As New TransactionItem
                            trans.TransactionDate = dNull(dr("Date"))
                            trans.Amount = iamount

                            trans.Description = ClearStringOfSpecialChars(sNull(dr("Description")))

                            trans.RunningBalance = runningTotal
                            If dr.Table.Columns.Contains("RefNumber") = True Then
                                trans.RefNum = sNull(dr("RefNumber"))
                            End If

                            ' Zero amounts are neither charges nor payments, so they appear on no
                            ' line and in neither total.
                            If iamount > 0 Then
                                trans.LineType = "CHARGE"
                                transactionList.Add(trans)
                                currentDebits += iamount
                            ElseIf iamount < 0 Then
                                trans.LineType = "PAYMENT"
                                'adding the payment information but in an invoice dont show credits so value is not included in transactionList
                                If pPrintAsInvoice = False Then
                                    transactionList.Add(trans)
                                End If
                                ' Credits accumulate as a negative sum.
                                currentCredits += iamount

                            End If
                    End Select
                Next

                ' A new instance replaces whatever the caller passed in.
                xmlFileItems = New ThirdPartyPrinting.SouthDataXMLStatementInfo()
                xmlFileItems.SDINumber = SDINumber
                xmlFileItems.AccountNumber = GetAccountNumber(iClientID, CurBank, sNull(row("AccountNumber")), TAcctID, False)
                xmlFileItems.DisplayName1 = displayName1
                xmlFileItems.DisplayName2 = displayName2
                xmlFileItems.RecipientAddress1 = sNull(row("r_Address1")) & IIf(sNull(row("r_UnitNumber")) = "", "", " " & sNull(row("r_UnitNumber")))
                xmlFileItems.RecipientAddress2 = sNull(row("r_Address2"))
                xmlFileItems.RecipientCity = sNull(row("r_City"))
                xmlFileItems.RecipientState = sNull(row("r_State"))
                xmlFileItems.RecipientZip = sNull(row("r_ZipCode"))
                xmlFileItems.RecipientCountry = sNull(row("r_Country"))

                xmlFileItems.Interval = "M"
                xmlFileItems.FirstPaymentNumber = "1"
                xmlFileItems.NumberOfPays = 1
                ' The amount due is the final running total, meaning the balance after the last
                ' processed row.
                xmlFileItems.PaymentAmount = runningTotal
                xmlFileItems.DueDate = dueDate
                xmlFileItems.MailCode = MailCode

                xmlFileItems.InputType = "N"

                ' Only the header totals are rounded to two decimals; line amounts are passed
                ' through unrounded.
                xmlFileItems.CurrentCredits = Math.Round(currentCredits, 2)
                xmlFileItems.CurrentDebits = Math.Round(currentDebits, 2)
                xmlFileItems.BeginningBalance = Math.Round(beginBalance, 2)

                xmlFileItems.RELine = "RE: " & sNull(row("u_Address1")) & IIf(sNull(row("u_UnitNumber")) = "", "", " # " & sNull(row("u_UnitNumber")))
                xmlFileItems.StatementDate = zStatementDate

                'lines

                For Each line As TransactionItem In transactionList
                    Dim lineitem As New ThirdPartyPrinting.SouthDataXMLStatementLineItem
                    lineitem.Date = line.TransactionDate
                    lineitem.Reference = line.RefNum
                    lineitem.Description = line.Description
                    lineitem.Price = line.Amount
                    ' Price carries the line's own amount, while Amount carries the running
                    ' balance after that line.
                    lineitem.Amount = line.RunningBalance
                    'add it to the collection
                    arLineItems.Add(lineitem)
                Next

                'Already gone once through these
                If runningTotal = 0 And ZeroBalanceStatements = False Then bAddStatement = False

                'If the balance limit check is turned on then see if this balance is outside the range specified
                If bLimit = True Then
                    ' Both bounds are inclusive; for example, with dMin 5 and dMax 1000, a total
                    ' of 2 is excluded. The lines have already been appended to arLineItems, so
                    ' the caller holds them even when the statement is dropped.
                    If runningTotal < dMin Or runningTotal > dMax Then bAddStatement = False
                End If

            End If

        Catch ex As Exception
            ' The ByRef outputs may be partly filled when this path is taken.
            eMsg = ex.Message
            Return False
        End Try

        ' Also reached when no row matched, in which case xmlFileItems and arLineItems are left as
        ' the caller passed them.
        iCount += 1
        Return True

    End Function


End Class
