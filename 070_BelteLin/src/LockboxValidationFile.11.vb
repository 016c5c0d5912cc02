' Builds a comma-separated lockbox validation file at outputPath from the "Clients" table of
' dsValidations. It looks up the management company ID for mBankID and writes it with today's date
' as the first line. For each client row it then writes detail lines for the current account,
' either one line from the client's own number (9-digit option) or one line per matching row of
' the "TA" table (10-digit option), plus an optional prior-account line. When a second name is
' present it repeats those lines for that name. The whole run is timed and logged through
' LoggingService.MethodTimeLogger. Failures inside the file-writing block are appended to erMsg
' and reported by returning False rather than by throwing.
Partial Public Class LockboxValidationFile

    ''' <summary>
    ''' Returns True only when every line was written; erMsg is appended to and never cleared, so
    ''' the caller sees whatever text it passed in, followed by the output path and any error text.
    ''' </summary>
    Private Function OutputLockboxRevoPay(ByVal outputPath As String, ByRef dsValidations As DataSet, ByRef dsTransAccounts As DataSet, ByVal bIncludePrior As Boolean, ByVal bIncludeCurrent As Boolean, ByVal bIncludeAccount2 As Boolean, ByVal bInclude10Digit As Boolean, ByVal bInclude9Digit As Boolean, ByVal cnString As String, ByVal wsURL As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByRef erMsg As String) As Boolean
        ' The parameter type array, including the MakeByRefType entries for the ByRef arguments,
        ' must match this method's declaration exactly, or GetMethod finds no method to hand to
        ' the timing logger.
        Dim timedMethod As Reflection.MethodBase = GetType(LockboxValidationFile).GetMethod("OutputLockboxRevoPay", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String), GetType(DataSet).MakeByRefType(), GetType(DataSet).MakeByRefType(), GetType(Boolean), GetType(Boolean), GetType(Boolean), GetType(Boolean), GetType(Boolean), GetType(String), GetType(String), GetType(AlmeVo.Enums.ConnectionTypes), GetType(String).MakeByRefType()}, Nothing)
        ' The argument values are captured on entry, so the logged erMsg is the caller's text
        ' before this method appends anything.
        LoggingService.MethodTimeLogger.Enter(timedMethod, "AR.Create Validation File", New Object() {outputPath, dsValidations, dsTransAccounts, bIncludePrior, bIncludeCurrent, bIncludeAccount2, bInclude10Digit, bInclude9Digit, cnString, wsURL, cnType, erMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' When current accounts are requested but neither format is chosen, the 10-digit
            ' format is used. For example, Current=True, 10=False, 9=False becomes 10=True, giving
            ' one line per transaction account and no client-level line.
            If bIncludeCurrent = True And bInclude10Digit = False And bInclude9Digit = False Then
                bInclude10Digit = True
            End If
            ' The stream and writer are declared outside the inner Try so that its Finally block
            ' can dispose them on every exit path.
            Dim fileOut As IO.FileStream = Nothing
            Dim fileOutWriter As IO.StreamWriter = Nothing
            Try
                Dim cValidations As CaliberData.Data
                cValidations = New CaliberData.Data(cnString, wsURL, cnType)

                ' The output path is added to erMsg even when the run succeeds.
                erMsg &= outputPath & vbCrLf

                Dim sSQL As String
                Dim coID As String
                ' FileMode.Create replaces any existing file and is opened before the company
                ' lookup. A failed lookup therefore leaves an empty file behind.
                fileOut = New IO.FileStream(outputPath, IO.FileMode.Create, IO.FileAccess.ReadWrite)
                fileOutWriter = New IO.StreamWriter(fileOut)

                sSQL = "SELECT MgmtCoID FROM Banks WHERE BankID = " & AlmeVo.xNullFunctions.iNull(mBankID, 1)
                coID = ""
                ' On a failed lookup the method returns False immediately; the inner Finally still
                ' disposes the writer and stream, and the outer Finally still logs the elapsed
                ' time.
                If cValidations.SelectScalarString(sSQL, coID, erMsg) = False Then
                    Return False
                End If

                ' Collects the ClientID of each client row that has an empty LockBoxID, each ID at
                ' most once because of the Contains check.
                Dim arClients As New ArrayList
                ' With bHeader False, the first line is the quoted management company ID and date,
                ' and the closing TRAILER line is skipped. The HEADER/TRAILER layout applies only
                ' when bHeader is True.
                Dim bHeader As Boolean = False

                If bHeader = True Then
                    fileOutWriter.WriteLine(AlmeVo.xNullFunctions.dblQNull("HEADER") & " " & AlmeVo.xNullFunctions.dblQNull(CStr(Date.Today.Year) & AlmeVo.xNullFunctions.Ensure2Digits(Date.Today.Month).ToString & AlmeVo.xNullFunctions.Ensure2Digits(Date.Today.Day).ToString))
                Else
                    ' ToShortDateString follows the current culture, so the date format on this
                    ' first line depends on the machine's regional settings.
                    fileOutWriter.WriteLine(AlmeVo.xNullFunctions.dblQNull(coID) & "," & AlmeVo.xNullFunctions.dblQNull(Date.Today.ToShortDateString))
                End If

                ' Counts every detail line written by any of the three branches; the count is
                ' written out only in the TRAILER line.
                Dim detailCount As Integer = 0

                For Each aRow As DataRow In dsValidations.Tables("Clients").Rows

                    Dim lockboxID As String = ""
                    Dim account As String = ""
                    Dim balance As Decimal = 0.0
                    Dim balanceStr As String = ""
                    Dim outString As String = ""
                    Dim holdCode As String = ""
                    Dim entity As String = ""
                    Dim firstName1 As String = ""
                    Dim firstName2 As String = ""
                    Dim lastName2 As String = ""


                    ' A non-empty Entity becomes the last name, and the first name and both
                    ' second-name fields stay empty. Otherwise LastName1 is used, falling back to
                    ' DisplayName when LastName1 is blank.
                    If AlmeVo.xNullFunctions.sNull(aRow.Item("Entity")) <> "" Then
                        entity = AlmeVo.xNullFunctions.sNull(aRow.Item("Entity"))
                    Else
                        firstName1 = AlmeVo.xNullFunctions.sNull(aRow.Item("FirstName1"))
                        If AlmeVo.xNullFunctions.sNull(aRow.Item("LastName1")) = "" Then
                            entity = AlmeVo.xNullFunctions.sNull(aRow.Item("DisplayName"))
                        Else
                            entity = AlmeVo.xNullFunctions.sNull(aRow.Item("LastName1"))
                        End If
                        firstName2 = AlmeVo.xNullFunctions.sNull(aRow.Item("FirstName2"))
                        lastName2 = AlmeVo.xNullFunctions.sNull(aRow.Item("LastName2"))
                    End If

                    ' Each pass of the loop below writes lines for the current firstName/lastName
                    ' pair, starting with the primary name.
                    Dim firstName As String = firstName1
                    Dim lastName As String = entity
                    Dim bRepeat As Boolean = True

                    Do While bRepeat
                        If bIncludeCurrent = True Then
                            outString = ""

                            account = AlmeVo.xNullFunctions.sNull(aRow.Item("AccountNumber"))
                            lockboxID = AlmeVo.xNullFunctions.sNull(aRow.Item("LockBoxID"))
                            ' Only an empty LockBoxID on the client row is recorded here. The
                            ' padded lockbox built next is rebuilt inside each branch below before
                            ' anything is written.
                            If lockboxID = "" Then
                                If arClients.Contains(AlmeVo.xNullFunctions.iNull(aRow.Item("ClientID"))) = False Then
                                    arClients.Add(AlmeVo.xNullFunctions.iNull(aRow.Item("ClientID")))
                                End If
                            End If

                            lockboxID = PadLeft(lockboxID, 6)

                            balance = AlmeVo.xNullFunctions.decNull(aRow.Item("Balance"))
                            ' Zero or negative balances are written as "0"; positive balances use
                            ' Decimal.ToString, which depends on the current culture.
                            If balance <= 0 Then
                                balanceStr = "0"
                            Else
                                balanceStr = balance.ToString
                            End If

                            ' 9-digit path: writes exactly one line per pass, using the client
                            ' row's AccountNumber and LockBoxID.
                            If bIncludeCurrent = True And bInclude9Digit = True Then
                                account = AlmeVo.xNullFunctions.sNull(aRow.Item("AccountNumber"))
                                lockboxID = AlmeVo.xNullFunctions.sNull(aRow.Item("LockBoxID"))

                                lockboxID = PadLeft(lockboxID, 6)
                                account = PadLeft(account, 15)

                                balance = AlmeVo.xNullFunctions.decNull(aRow.Item("Balance"))
                                If balance <= 0 Then
                                    balanceStr = "0"
                                Else
                                    balanceStr = balance.ToString
                                End If

                                ' Fifteen quoted fields in this order: lockbox, account, last
                                ' name, first name, display name, balance, address, city, state,
                                ' zip, mailing address, mailing city, mailing state, mailing zip
                                ' and hold. Each text field is cut to the width passed to
                                ' Truncate.
                                outString = AlmeVo.xNullFunctions.dblQNull(Truncate(lockboxID, 6)) & ","
                                outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(account, 20)) & ","
                                outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(lastName, 50)) & ","
                                outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(firstName, 50)) & ","
                                outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(AlmeVo.xNullFunctions.sNull(aRow.Item("DisplayName")), 100)) & ","
                                outString &= AlmeVo.xNullFunctions.dblQNull(balanceStr) & ","
                                outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(GetAddress1(aRow), 100)) & ","
                                outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(AlmeVo.xNullFunctions.sNull(aRow.Item("City")), 50)) & ","
                                outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(AlmeVo.xNullFunctions.sNull(aRow.Item("State")), 20)) & ","
                                outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(AlmeVo.xNullFunctions.sNull(aRow.Item("ZipCode")), 15)) & ","
                                outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(GetMailingAddress1(aRow), 100)) & ","
                                outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(AlmeVo.xNullFunctions.sNull(aRow.Item("MailingCity")), 50)) & ","
                                outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(AlmeVo.xNullFunctions.sNull(aRow.Item("MailingState")), 20)) & ","
                                outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(AlmeVo.xNullFunctions.sNull(aRow.Item("MailingZip")), 25)) & ","
                                holdCode = ""
                                If AlmeVo.xNullFunctions.bNull(aRow.Item("Hold")) Then
                                    holdCode = "Y"
                                Else
                                    holdCode = "N"
                                End If
                                ' This second test decides the value that is written: "HOLD" when
                                ' Hold is true, otherwise an empty quoted field.
                                If AlmeVo.xNullFunctions.bNull(aRow.Item("Hold")) Then
                                    holdCode = "HOLD"
                                Else
                                    holdCode = ""
                                End If
                                outString &= AlmeVo.xNullFunctions.dblQNull(holdCode)
                                ' ClearStringOfSpecialChars runs on the finished line, so it sees
                                ' the added quotes and commas as well as the field values.
                                fileOutWriter.WriteLine(ClearStringOfSpecialChars(outString))
                                detailCount += 1
                            End If

                            ' 10-digit path: writes one line per "TA" row with this client's
                            ' ClientID. A client with no matching rows gets no current-account
                            ' line at all.
                            If bIncludeCurrent = True And bInclude10Digit = True Then

                                Dim taRows() As DataRow

                                taRows = dsTransAccounts.Tables("TA").Select("ClientID = " & AlmeVo.xNullFunctions.iNull(aRow.Item("ClientID"), 1))

                                For Each taRow As DataRow In taRows
                                    ' When AccountNumbersRun is true, SystemTAcctID is appended
                                    ' directly to AccountNumber. Otherwise the account is
                                    ' AccountNumber, a hyphen, and TAcctID passed through
                                    ' Ensure2Digits.
                                    If AlmeVo.xNullFunctions.bNull(aRow.Item("AccountNumbersRun"), 0) Then
                                        account = AlmeVo.xNullFunctions.sNull(aRow.Item("AccountNumber"), 0) & AlmeVo.xNullFunctions.sNull(taRow.Item("SystemTAcctID"), 0)
                                    Else
                                        account = AlmeVo.xNullFunctions.sNull(aRow.Item("AccountNumber"), 0) & "-" & AlmeVo.xNullFunctions.Ensure2Digits(AlmeVo.xNullFunctions.iNull(taRow.Item("TAcctID"), 0))
                                    End If

                                    ' Starts from the client's LockBoxID, which the group-level
                                    ' lookup below may replace.
                                    lockboxID = AlmeVo.xNullFunctions.sNull(aRow.Item("LockBoxID"), 0)

                                    Dim pcgRows() As DataRow

                                    ' Looks up PCGT rows set at group level for the same client,
                                    ' group and transaction account. If several match, the last
                                    ' row's LockboxCode wins; if none match, the client's
                                    ' LockBoxID stays.
                                    pcgRows = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & AlmeVo.xNullFunctions.iNull(aRow.Item("ClientID"), 0) & " AND GroupID = " & AlmeVo.xNullFunctions.iNull(aRow.Item("GroupID"), 0) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(taRow.Item("TAcctID"), 0))

                                    For Each pRow As DataRow In pcgRows
                                        lockboxID = AlmeVo.xNullFunctions.sNull(pRow.Item("LockboxCode"), 0)
                                    Next

                                    lockboxID = PadLeft(lockboxID, 6)
                                    account = PadLeft(account, 15)

                                    ' The balance comes from the client row, so every
                                    ' transaction-account line for one client carries the same
                                    ' balance.
                                    balance = AlmeVo.xNullFunctions.decNull(aRow.Item("Balance"))
                                    If balance <= 0 Then
                                        balanceStr = "0"
                                    Else
                                        balanceStr = balance.ToString
                                    End If

                                    outString = AlmeVo.xNullFunctions.dblQNull(Truncate(lockboxID, 6)) & ","
                                    outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(account, 20)) & ","
                                    outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(lastName, 50)) & ","
                                    outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(firstName, 50)) & ","
                                    outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(AlmeVo.xNullFunctions.sNull(aRow.Item("DisplayName")), 100)) & ","
                                    outString &= AlmeVo.xNullFunctions.dblQNull(balanceStr) & ","
                                    outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(GetAddress1(aRow), 100)) & ","
                                    outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(AlmeVo.xNullFunctions.sNull(aRow.Item("City")), 50)) & ","
                                    outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(AlmeVo.xNullFunctions.sNull(aRow.Item("State")), 20)) & ","
                                    outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(AlmeVo.xNullFunctions.sNull(aRow.Item("ZipCode")), 15)) & ","
                                    outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(GetMailingAddress1(aRow), 100)) & ","
                                    outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(AlmeVo.xNullFunctions.sNull(aRow.Item("MailingCity")), 50)) & ","
                                    outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(AlmeVo.xNullFunctions.sNull(aRow.Item("MailingState")), 20)) & ","
                                    outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(AlmeVo.xNullFunctions.sNull(aRow.Item("MailingZip")), 25)) & ","
                                    holdCode = ""
                                    If AlmeVo.xNullFunctions.bNull(aRow.Item("Hold")) Then
                                        holdCode = "Y"
                                    Else
                                        holdCode = "N"
                                    End If
                                    If AlmeVo.xNullFunctions.bNull(aRow.Item("Hold")) Then
                                        holdCode = "HOLD"
                                    Else
                                        holdCode = ""
                                    End If
                                    outString &= AlmeVo.xNullFunctions.dblQNull(holdCode)
                                    fileOutWriter.WriteLine(ClearStringOfSpecialChars(outString))
                                    detailCount += 1
                                Next
                            End If
                        End If

                        ' The prior-account line does not depend on bIncludeCurrent, so it is
                        ' written on each pass even when current lines are off. It always uses the
                        ' client's LockBoxID, never a group-level lockbox code.
                        If AlmeVo.xNullFunctions.sNull(aRow.Item("PriorAccountNumber")) <> "" And bIncludePrior = True Then
                            lockboxID = AlmeVo.xNullFunctions.sNull(aRow.Item("LockBoxID"))
                            account = AlmeVo.xNullFunctions.sNull(aRow.Item("PriorAccountNumber"))
                            lockboxID = PadLeft(lockboxID, 6)
                            account = PadLeft(account, 15)
                            balance = AlmeVo.xNullFunctions.decNull(aRow.Item("Balance"))
                            balanceStr = ""
                            If balance <= 0 Then
                                balanceStr = "0"
                            Else
                                balanceStr = balance.ToString
                            End If

                            outString = ""
                            outString = AlmeVo.xNullFunctions.dblQNull(Truncate(lockboxID, 6)) & ","
                            outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(account, 20)) & ","
                            outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(lastName, 50)) & ","
                            outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(firstName, 50)) & ","
                            outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(AlmeVo.xNullFunctions.sNull(aRow.Item("DisplayName")), 100)) & ","
                            outString &= AlmeVo.xNullFunctions.dblQNull(balanceStr) & ","
                            outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(GetAddress1(aRow), 100)) & ","
                            outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(AlmeVo.xNullFunctions.sNull(aRow.Item("City")), 50)) & ","
                            outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(AlmeVo.xNullFunctions.sNull(aRow.Item("State")), 20)) & ","
                            outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(AlmeVo.xNullFunctions.sNull(aRow.Item("ZipCode")), 15)) & ","
                            outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(GetMailingAddress1(aRow), 100)) & ","
                            outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(AlmeVo.xNullFunctions.sNull(aRow.Item("MailingCity")), 50)) & ","
                            outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(AlmeVo.xNullFunctions.sNull(aRow.Item("MailingState")), 20)) & ","
                            outString &= AlmeVo.xNullFunctions.dblQNull(Truncate(AlmeVo.xNullFunctions.sNull(aRow.Item("MailingZip")), 25)) & ","
                            holdCode = ""
                            ' Only the "HOLD"/empty rule is applied here, matching the value the
                            ' current-account lines finally write.
                            If AlmeVo.xNullFunctions.bNull(aRow.Item("Hold")) Then
                                holdCode = "HOLD"
                            Else
                                holdCode = ""
                            End If
                            outString &= AlmeVo.xNullFunctions.dblQNull(holdCode)
                            fileOutWriter.WriteLine(ClearStringOfSpecialChars(outString))
                            detailCount += 1
                        End If

                        ' Switches to the second name whenever either part differs from the name
                        ' just written. When both parts already match, the name is not repeated.
                        If firstName <> firstName2 Or lastName <> lastName2 Then
                            firstName = firstName2
                            lastName = lastName2
                        Else
                            bRepeat = False
                        End If
                        ' Stops the loop once both name parts are empty, which happens after one
                        ' pass for an entity or for a client with no second name.
                        If firstName = "" And lastName = "" Then bRepeat = False

                    Loop

                Next

                ' The TRAILER line carries detailCount padded through PadValueLeft to width 8.
                If bHeader = True Then
                    fileOutWriter.WriteLine(AlmeVo.xNullFunctions.dblQNull("TRAILER") & " " & AlmeVo.xNullFunctions.dblQNull(SharedObjects.Functions.PadValueLeft(detailCount.ToString, 8)))
                End If

                ' The writer is flushed before the stream so its buffered text reaches the file.
                ' Dispose in the Finally block then runs again on the already-closed objects,
                ' which is harmless for these stream types.
                fileOutWriter.Flush()
                fileOut.Flush()
                fileOutWriter.Close()
                fileOut.Close()

                fileOutWriter.Dispose()
                fileOut.Dispose()

            Catch ex As Exception
                ' Any error while building or writing the file is added to erMsg and turned into a
                ' False result. The file may hold only the lines written before the error.
                erMsg &= ex.Message
                Return False
            Finally
                If fileOutWriter IsNot Nothing Then fileOutWriter.Dispose()
                If fileOut IsNot Nothing Then fileOut.Dispose()
            End Try
            ' Reached only when the inner block finishes without returning False.
            Return True
        Catch methodEx As Exception
            ' Only exceptions raised outside the inner Try reach this handler. They are logged as
            ' a fault and rethrown to the caller, not reported through erMsg.
            LoggingService.MethodTimeLogger.Fault(timedMethod, methodEx)
            Throw
        Finally
            ' Runs on every exit, including the early False returns, so each call logs its elapsed
            ' milliseconds under the same label used on entry.
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(timedMethod, methodTimer.ElapsedMilliseconds, "AR.Create Validation File")
        End Try
    End Function


End Class
