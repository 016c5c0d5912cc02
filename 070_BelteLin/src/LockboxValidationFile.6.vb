' Writes a comma-separated lockbox validation file: a header line with the current bank's MgmtCoID
' and today's date, then one quoted-field line for each account number of each client row in the
' "Clients" table. For each client it builds a list of account numbers (current, optionally one
' per transaction account from the "TA" table, then optionally prior), resolves a lockbox code
' with group-level overrides from "PCGT", and writes name, mailing address and balance fields.
' Errors while querying or writing return False with erMsg set; other exceptions are logged and
' rethrown, and elapsed time is logged on every exit.
Imports System.Reflection
Imports AlmeVo

Partial Public Class LockboxValidationFile


#Region "State Bank and Trust"


    ''' <summary>
    ''' Returns True once every client line is written, or False with erMsg set when the bank lookup
    ''' fails or writing throws.
    ''' </summary>
    Private Function OutputLockboxFileStateBankAndTrust(outputPath As String, ByRef dsValidations As DataSet, ByRef dsTransAccounts As DataSet, bRemoveTAcctExtension As Boolean, bIncludePrior As Boolean, bIncludeCurrent As Boolean, bIncludeAccount2 As Boolean, cnString As String, wsURL As String, cnType As Global.AlmeVo.Enums.ConnectionTypes, ByRef erMsg As String) As Boolean

        ' Entry logging is paired with the timed Log call in the outer Finally, both under the
        ' same category text.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Validation File", New Object() {outputPath, dsValidations, dsTransAccounts, bRemoveTAcctExtension, bIncludePrior, bIncludeCurrent, bIncludeAccount2, cnString, wsURL, cnType, erMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try

            Dim fs2 As IO.FileStream = Nothing
            Dim sw As IO.StreamWriter = Nothing
            Try
                Dim cn As New CaliberData.Data(cnString, wsURL, cnType)
                Dim sSQL As String
                Dim clientname As String
                Dim ClientRow As DataRow
                Dim lockboxID As String
                Dim LockboxCode As String
                Dim TotalDue As String
                Dim AcctState As String
                Dim colClientIDsHavingNoLockBoxID As ArrayList

                Dim SetAtGroupRows() As DataRow
                Dim CA As String
                Dim row1 As DataRow
                Dim AcctTotal As Decimal


                ' FileMode.Create replaces any existing file at outputPath.
                fs2 = New IO.FileStream(outputPath, IO.FileMode.Create, IO.FileAccess.ReadWrite)
                sw = New IO.StreamWriter(fs2)

                clientname = ""
                sSQL = ""

                ' If the lookup fails, the early Return still runs the inner Finally, so the
                ' half-written file is released.
                sSQL = "SELECT MgmtCoID FROM Banks WHERE BankID = " & xNullFunctions.iNull(mBankID, 1, True)
                If Not cn.SelectScalarString(sSQL, clientname, erMsg) Then
                    Return False
                End If

                colClientIDsHavingNoLockBoxID = New ArrayList

                ' The header holds only the MgmtCoID and the short date, each double-quoted.
                sw.WriteLine(xNullFunctions.dblQNull(clientname) & "," & xNullFunctions.dblQNull(Date.Today.ToShortDateString))


                For Each ClientRow In dsValidations.Tables("Clients").Rows

                    'populate accountarray with account numbers for current and prior
                    Dim ClientAccountNumbers As New ArrayList
                    Dim ClientAccountTAcctIDs As New ArrayList
                    ' Order matters: the current number sits at index 0, transaction-account
                    ' numbers at indexes 1 to n, and the prior number comes last, so index i of a
                    ' transaction-account number matches ClientAccountTAcctIDs(i - 1).
                    If bIncludeCurrent Then
                        ClientAccountNumbers.Add(xNullFunctions.sNull(ClientRow("AccountNumber"), 0, True))
                        If Not bRemoveTAcctExtension Then
                            SetAtGroupRows = dsTransAccounts.Tables("TA").Select("ClientID = " & xNullFunctions.iNull(ClientRow("ClientID"), 1, True))
                            For Each row1 In SetAtGroupRows
                                ClientAccountTAcctIDs.Add(xNullFunctions.sNull(row1("SystemTAcctID"), 0, True))
                                ' When AccountNumbersRun is set the SystemTAcctID is appended
                                ' directly; otherwise a dash and the Ensure2Digits form of TAcctID
                                ' are appended, since inside this branch bRemoveTAcctExtension is
                                ' False.
                                If xNullFunctions.bNull(ClientRow("AccountNumbersRun"), 0, True) Then
                                    ClientAccountNumbers.Add(xNullFunctions.sNull(ClientRow("AccountNumber"), 0, True) & xNullFunctions.sNull(row1("SystemTAcctID"), 0, True))
                                Else
                                    ClientAccountNumbers.Add(xNullFunctions.sNull(ClientRow("AccountNumber"), 0, True) & IIf(bRemoveTAcctExtension, "", "-" & xNullFunctions.Ensure2Digits(xNullFunctions.iNull(row1("TAcctID"), 0, True))))
                                End If
                            Next
                        End If
                    End If
                    ' The prior number gets no transaction-account ID, so its lookup below uses
                    ' TAcctID 0.
                    If bIncludePrior Then ClientAccountNumbers.Add(xNullFunctions.sNull(ClientRow("PriorAccountNumber"), 0, True))

                    For Each CA In ClientAccountNumbers

                        lockboxID = ""
                        AcctTotal = 0
                        TotalDue = ""
                        LockboxCode = ""
                        AcctState = ""

                        If xNullFunctions.sNull(ClientRow("Entity"), 0, True) <> "" Then
                            AcctState = xNullFunctions.sNull(ClientRow("Entity"), 0, True)
                        Else
                            AcctState = xNullFunctions.sNull(ClientRow("LastName1"), 0, True)
                        End If
                        LockboxCode = ""
                        lockboxID = xNullFunctions.sNull(ClientRow("LockBoxID"), 0, True)
                        ' IndexOf returns the first match, so an account number that appears twice
                        ' maps both lines to the same TAcctID. Example: with two TA rows the list
                        ' is [current, ta1, ta2, prior]; ta2 has index 2 and uses
                        ' ClientAccountTAcctIDs(1), while prior has index 3, which is past Count
                        ' 2, and uses 0.
                        Dim caIndex As Integer = ClientAccountNumbers.IndexOf(CA)
                        ' Only SetAtGroup rows for this client, group and TAcctID are considered;
                        ' if several match, the last one's LockboxCode wins, replacing the
                        ' client's own LockBoxID.
                        SetAtGroupRows = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & xNullFunctions.iNull(ClientRow("ClientID"), 0, True) & " AND GroupID = " & xNullFunctions.iNull(ClientRow("GroupID"), 0, True) & " AND TAcctID = " & xNullFunctions.iNull(If(caIndex >= 1 AndAlso caIndex <= ClientAccountTAcctIDs.Count, ClientAccountTAcctIDs(caIndex - 1), CObj(0)), 0, True))
                        For Each row1 In SetAtGroupRows
                            lockboxID = xNullFunctions.sNull(row1("LockboxCode"), 0, True)
                        Next

                        ' A client is recorded at most once, however many of its account numbers
                        ' lack a code.
                        If lockboxID = "" Then
                            If Not colClientIDsHavingNoLockBoxID.Contains(xNullFunctions.iNull(ClientRow("ClientID"), 0, True)) Then
                                colClientIDsHavingNoLockBoxID.Add(xNullFunctions.iNull(ClientRow("ClientID"), 0, True))
                            End If
                        End If

                        'Use XNull functions.
                        AcctTotal = xNullFunctions.decNull(ClientRow("Balance"))

                        ' Zero and negative balances are written as "0"; for example -12.50 gives
                        ' "0", while 45.10 gives "45.10".
                        If AcctTotal <= 0 Then
                            TotalDue = "0"
                        Else
                            TotalDue = AcctTotal.ToString
                        End If


                        ' Field order per line: lockbox code, account number, date, name, address
                        ' 1, address 2, city, state, zip, the "Total Due" label, then the amount
                        ' twice; each field is double-quoted and followed by a comma, including
                        ' the last.
                        LockboxCode = xNullFunctions.dblQNull(lockboxID) & ","
                        LockboxCode = LockboxCode & xNullFunctions.dblQNull(CA) & ","

                        ' The date is built as month/day/year from Date.Today, with the year left
                        ' unpadded.
                        LockboxCode = LockboxCode & xNullFunctions.dblQNull(xNullFunctions.Ensure2Digits(Date.Today.Month) & "/" & xNullFunctions.Ensure2Digits(Date.Today.Day) & "/" & Date.Today.Year) & "," ' Add in the date

                        LockboxCode = LockboxCode & xNullFunctions.dblQNull(AcctState) & "," '  add in the name
                        LockboxCode = LockboxCode & xNullFunctions.dblQNull(GetMailingAddress1(ClientRow)) & ","

                        LockboxCode = LockboxCode & xNullFunctions.dblQNull(xNullFunctions.sNull(ClientRow.Item("MailingAddress2"), 0, True)) & ","
                        ' City, state and zip are cut to 48, 18 and 13 characters before quoting.
                        LockboxCode = LockboxCode & xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(ClientRow("MailingCity"), 0, True), 48)) & ","
                        LockboxCode = LockboxCode & xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(ClientRow("MailingState"), 0, True), 18)) & ","
                        LockboxCode = LockboxCode & xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(ClientRow("MailingZip"), 0, True), 13)) & ","

                        LockboxCode = LockboxCode & xNullFunctions.dblQNull("Total Due") & ","
                        LockboxCode = LockboxCode & xNullFunctions.dblQNull(TotalDue) & ","
                        LockboxCode = LockboxCode & xNullFunctions.dblQNull(TotalDue) & ","

                        Dim hold As Boolean = xNullFunctions.bNull(ClientRow("Hold"), 0, True)

                        'We should print all TACCt numbers regardless of balance or promise because they have been run

                        sw.WriteLine(ClearStringOfSpecialChars(LockboxCode))

                    Next
                Next


                ' The writer is flushed before the stream so buffered text reaches the file before
                ' it is closed.
                sw.Flush()
                fs2.Flush()
                sw.Close()
                fs2.Close()
                sw.Dispose()
                fs2.Dispose()

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            Finally
                ' Disposing the writer also disposes its underlying stream, so the stream is
                ' disposed directly only when the writer was never created; this also covers the
                ' early Return and the exception path.
                If sw IsNot Nothing Then
                    sw.Dispose()
                ElseIf fs2 IsNot Nothing Then
                    fs2.Dispose()
                End If
            End Try

            Return True

        Catch ex As Exception
            ' The fault is logged and then rethrown with Throw, which keeps the original stack
            ' trace.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Timing is stopped and logged on success, on a False return and on a rethrown
            ' exception alike.
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AR.Create Validation File")
        End Try

    End Function

#End Region

End Class
