' Writes a comma-separated lockbox validation file. The first line holds the bank's management
' company ID and today's date. Each row of the Clients table then produces up to three kinds of
' quoted lines: a current-account line, one line per transactional account from the TA table (with
' lockbox codes overridden from PCGT), and a prior-account line. That set can repeat for a second
' owner's name. Every line shares one fifteen-column layout and passes through
' ClearStringOfSpecialChars before it is written.
Imports System.IO
Imports AlmeVo
Imports MethodTimer

Partial Public Class LockboxValidationFile

#Region " Output Lockbox File Private Methods "

    ''' <summary>
    ''' The MethodTimer Time attribute tags this method for timing under the given name.
    ''' </summary>
    <Time("AR.Create Validation File")>
    Private Function OutputLockboxFileCabStyleMultipleOption(ByVal outputPath As String, ByRef dsValidations As DataSet, ByRef dsTransAccounts As DataSet, ByVal bRemoveTAcctExtension As Boolean, ByVal bIncludePrior As Boolean, ByVal bIncludeCurrent As Boolean, ByVal cnString As String, ByVal wsURL As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByVal bIncludeBothOwners As Boolean, ByVal bIncludeNineDigit As Boolean, ByVal bIncludeTenDigit As Boolean, ByRef erMsg As String) As Boolean

        ' These are declared outside Try so that Finally can dispose whichever of them was created
        ' before a failure.
        Dim fStream As FileStream = Nothing
        Dim sWriter As StreamWriter = Nothing
        Try

            Dim data As New CaliberData.Data(cnString, wsURL, cnType)
            ' FileMode.Create replaces any existing file at outputPath, so a failure after this
            ' point leaves an empty or partial file behind.
            fStream = New FileStream(outputPath, FileMode.Create, FileAccess.ReadWrite)
            sWriter = New StreamWriter(CType(fStream, Stream))
            Dim sSQL As String = ""
            Dim thirdVal As String = ""
            ' Looks up the management company for this bank; the single value comes back in
            ' thirdVal for the header line.
            sSQL = "SELECT MgmtCoID FROM Banks WHERE BankID = " & AlmeVo.xNullFunctions.iNull(mBankID, 1)

            ' On a failed lookup the method returns with erMsg as SelectScalarString left it, and
            ' Finally still disposes the already-created, empty file.
            If Not data.SelectScalarString(sSQL, thirdVal, erMsg) Then
                Return False
            End If
            ' Collects the ClientID of each client whose LockBoxID is empty when its current line
            ' is built, adding each ID once.
            Dim arClients As New ArrayList

            ' Write management company ID and date to top line
            sWriter.WriteLine(xNullFunctions.dblQNull(thirdVal) & "," & xNullFunctions.dblQNull(DateTime.Today.ToShortDateString))
            For Each row As DataRow In dsValidations.Tables("Clients").Rows
                Dim lockboxID As String = ""
                Dim accountNo As String = ""
                Dim balance As Decimal = 0
                Dim balanceDisplay As String = ""
                Dim output As String = ""
                Dim secOutput As String = ""
                Dim prntLine1 As String = ""
                Dim prntLine2 As String = ""
                Dim secLine1 As String = ""
                Dim secLine2 As String = ""

                ' Create both first/last and second/last version
                If xNullFunctions.sNull(row("Entity"), 0) <> "" Then
                    prntLine2 = xNullFunctions.sNull(row("Entity"), 0)
                Else
                    prntLine1 = xNullFunctions.sNull(row("FirstName1"), 0)
                    If xNullFunctions.sNull(row("LastName1"), 0) = "" Then
                        prntLine2 = xNullFunctions.sNull(row("DisplayName"), 0)
                    Else
                        prntLine2 = xNullFunctions.sNull(row("LastName1"), 0)
                    End If
                    secLine1 = xNullFunctions.sNull(row("FirstName2"), 0)
                    secLine2 = xNullFunctions.sNull(row("LastName2"), 0)
                End If
                ' secOut holds the first name and goes in the fourth column; prntOut holds the
                ' last name or entity and goes in the third.
                Dim secOut = prntLine1
                Dim prntOut = prntLine2


                ' Each pass writes the full current, transactional and prior set for one owner;
                ' the checks at the end of the loop decide whether a second pass runs.
                Dim keepOn As Boolean = True
                While keepOn

                    ' Current Account
                    If bIncludeCurrent Then
                        output = ""
                        accountNo = xNullFunctions.sNull(row("AccountNumber"), 0)
                        lockboxID = xNullFunctions.sNull(row("LockBoxID"), 0)
                        ' The ClientID is recorded here even when bIncludeNineDigit later
                        ' suppresses the line.
                        If lockboxID = "" AndAlso Not arClients.Contains(xNullFunctions.iNull(row("ClientID"), 0)) Then arClients.Add(xNullFunctions.iNull(row("ClientID"), 0))

                        lockboxID = PadLeft(lockboxID, 4)
                        accountNo = PadLeft(accountNo, 16)

                        balance = xNullFunctions.decNull(row("Balance"))
                        ' Zero and negative balances are both written as "0", so -12.50 becomes
                        ' "0" while 12.50 stays "12.50".
                        If balance <= 0 Then
                            balanceDisplay = "0"
                        Else
                            balanceDisplay = balance.ToString
                        End If
                        ' Column order is lockbox, account, last name or entity, first name,
                        ' display name, balance, property address, city, state and zip. Then come
                        ' mailing address, city, state and zip, and last the hold flag, which has
                        ' no trailing comma.
                        output = xNullFunctions.dblQNull(Truncate(lockboxID, 4)) & ","
                        output &= xNullFunctions.dblQNull(Truncate(accountNo, 18)) & ","
                        output &= xNullFunctions.dblQNull(Truncate(prntOut, 48)) & ","
                        output &= xNullFunctions.dblQNull(Truncate(secOut, 48)) & ","
                        output &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row("DisplayName"), 0), 98)) & ","
                        output &= xNullFunctions.dblQNull(balanceDisplay) & ","
                        output &= xNullFunctions.dblQNull(Truncate(GetAddress1(row), 98)) & ","
                        output &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row("City"), 0), 48)) & ","
                        output &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row("State"), 0), 18)) & ","
                        output &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row("ZipCode"), 0), 13)) & ","

                        output &= xNullFunctions.dblQNull(Truncate(GetMailingAddress1(row), 98)) & ","
                        output &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row("MailingCity"), 0), 48)) & ","
                        output &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row("MailingState"), 0), 18)) & ","
                        output &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row("MailingZip"), 0), 23)) & ","

                        secOutput = ""
                        If xNullFunctions.bNull(row("Hold")) Then
                            secOutput = "Y"
                        Else
                            secOutput = "N"
                        End If

                        ' This second test decides the hold column: "HOLD" for held clients and
                        ' empty otherwise, replacing the Y or N set just above.
                        If xNullFunctions.bNull(row("Hold")) Then
                            secOutput = "HOLD"
                        Else
                            secOutput = ""
                        End If
                        output &= xNullFunctions.dblQNull(secOutput)
                        If bIncludeNineDigit Then
                            sWriter.WriteLine(ClearStringOfSpecialChars(output))
                        End If
                        ' Transactional Accounts current
                        If bIncludeTenDigit Then
                            ' Finds the client's transactional accounts; each match adds one line,
                            ' and no match adds none.
                            Dim taRows() As DataRow = dsTransAccounts.Tables("TA").Select("ClientID = " & xNullFunctions.iNull(row("ClientID"), 1))
                            For Each taRow As DataRow In taRows
                                ' With AccountNumbersRun set, SystemTAcctID is appended directly
                                ' to AccountNumber. Otherwise a dash and the Ensure2Digits form of
                                ' TAcctID are appended, unless bRemoveTAcctExtension drops the
                                ' suffix, leaving "12345" unchanged.
                                If xNullFunctions.bNull(row("AccountNumbersRun")) Then
                                    accountNo = xNullFunctions.sNull(row("AccountNumber"), 0) & xNullFunctions.sNull(taRow("SystemTAcctID"), 0)
                                Else
                                    accountNo = xNullFunctions.sNull(row("AccountNumber"), 0) & IIf(bRemoveTAcctExtension = True, "", "-" & xNullFunctions.Ensure2Digits(CInt(xNullFunctions.iNull(taRow("TAcctID"), 0))))
                                End If
                                lockboxID = xNullFunctions.sNull(row("LockBoxID"), 0)
                                ' Group-level PCGT rows for this client, group and transactional
                                ' account override the client's lockbox. When several match, the
                                ' last one's LockboxCode wins; when none match, LockBoxID stays.
                                Dim pcgtRows() As DataRow = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & xNullFunctions.iNull(row("ClientID"), 0) & " AND GroupID = " & xNullFunctions.iNull(row("GroupID"), 0) & " AND TAcctID = " & xNullFunctions.iNull(taRow("TAcctID"), 0))
                                Dim pcgtRow As DataRow
                                For Each pcgtRow In pcgtRows
                                    lockboxID = xNullFunctions.sNull(pcgtRow("LockboxCode"), 0)
                                Next

                                lockboxID = PadLeft(lockboxID, 4)
                                accountNo = PadLeft(accountNo, 16)

                                ' The balance comes from the client row, so every transactional
                                ' line for a client repeats the same amount.
                                balance = xNullFunctions.decNull(row("Balance"))
                                If balance <= 0 Then
                                    balanceDisplay = "0"
                                Else
                                    balanceDisplay = balance.ToString
                                End If

                                output = xNullFunctions.dblQNull(Truncate(lockboxID, 4)) & ","
                                output &= xNullFunctions.dblQNull(Truncate(accountNo, 18)) & ","
                                output &= xNullFunctions.dblQNull(Truncate(prntOut, 48)) & ","
                                output &= xNullFunctions.dblQNull(Truncate(secOut, 48)) & ","
                                output &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row("DisplayName"), 0), 98)) & ","
                                output &= xNullFunctions.dblQNull(balanceDisplay) & ","
                                output &= xNullFunctions.dblQNull(Truncate(GetAddress1(row), 98)) & ","
                                output &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row("City"), 0), 48)) & ","
                                output &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row("State"), 0), 18)) & ","
                                output &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row("ZipCode"), 0), 13)) & ","

                                output &= xNullFunctions.dblQNull(Truncate(GetMailingAddress1(row), 98)) & ","
                                output &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row("MailingCity"), 0), 48)) & ","
                                output &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row("MailingState"), 0), 18)) & ","
                                output &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row("MailingZip"), 0), 23)) & ","

                                secOutput = ""
                                If xNullFunctions.bNull(row("Hold")) Then
                                    secOutput = "Y"
                                Else
                                    secOutput = "N"
                                End If

                                If xNullFunctions.bNull(row("Hold")) Then
                                    secOutput = "HOLD"
                                Else
                                    secOutput = ""
                                End If
                                output &= xNullFunctions.dblQNull(secOutput)
                                sWriter.WriteLine(ClearStringOfSpecialChars(output))
                            Next
                        End If

                    End If
                    ' Prior Account
                    If xNullFunctions.sNull(row("PriorAccountNumber"), 0) <> "" And bIncludePrior Then
                        lockboxID = xNullFunctions.sNull(row("LockBoxID"), 0)
                        accountNo = xNullFunctions.sNull(row("PriorAccountNumber"), 0)

                        lockboxID = PadLeft(lockboxID, 4)
                        accountNo = PadLeft(accountNo, 16)

                        balance = xNullFunctions.decNull(row("Balance"))
                        balanceDisplay = ""
                        If balance <= 0 Then
                            balanceDisplay = "0"
                        Else
                            balanceDisplay = balance.ToString
                        End If
                        output = ""
                        output = xNullFunctions.dblQNull(Truncate(lockboxID, 4)) & ","
                        output &= xNullFunctions.dblQNull(Truncate(accountNo, 18)) & ","
                        output &= xNullFunctions.dblQNull(Truncate(prntOut, 48)) & ","
                        output &= xNullFunctions.dblQNull(Truncate(secOut, 48)) & ","
                        output &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row("DisplayName"), 0), 98)) & ","
                        output &= xNullFunctions.dblQNull(balanceDisplay) & ","
                        output &= xNullFunctions.dblQNull(Truncate(GetAddress1(row), 98)) & ","
                        output &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row("City"), 0), 48)) & ","
                        output &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row("State"), 0), 18)) & ","
                        output &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row("ZipCode"), 0), 13)) & ","

                        output &= xNullFunctions.dblQNull(Truncate(GetMailingAddress1(row), 98)) & ","
                        output &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row("MailingCity"), 0), 48)) & ","
                        output &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row("MailingState"), 0), 18)) & ","
                        output &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row("MailingZip"), 0), 23)) & ","

                        secOutput = ""
                        If xNullFunctions.bNull(row("Hold")) Then
                            secOutput = "HOLD"
                        Else
                            secOutput = ""
                        End If
                        output &= xNullFunctions.dblQNull(secOutput)

                        sWriter.WriteLine(ClearStringOfSpecialChars(output))
                    End If

                    ' Switches to the second owner when either name differs. For example, Ann/Lee
                    ' with second owner Bob/Lee writes Lee/Ann, then Lee/Bob, and on the next
                    ' check the names match, so the loop ends. A second owner identical to the
                    ' current names stops the loop after one pass.
                    If secOut <> secLine1 Or prntOut <> secLine2 Then
                        secOut = secLine1
                        prntOut = secLine2
                    Else
                        keepOn = False
                    End If
                    ' A blank second owner, as with every entity row, ends the loop after the
                    ' first pass.
                    If secOut = "" And prntOut = "" Then
                        keepOn = False
                    End If
                    ' Without bIncludeBothOwners only the primary owner's pass is written.
                    If bIncludeBothOwners = False Then
                        keepOn = False
                    End If

                End While

            Next

            ' Flushing the writer before the file stream pushes buffered text into the stream
            ' before the file is closed.
            sWriter.Flush()
            fStream.Flush()

            sWriter.Close()
            fStream.Close()

            ' Calling Dispose again in Finally has no further effect on streams that are already
            ' closed.
            sWriter.Dispose()
            fStream.Dispose()

        Catch ex As Exception
            ' Any exception while building or writing lines lands here. The lines written so far
            ' stay in the file, and the caller sees only the message.
            erMsg = ex.Message
            Return False
        Finally
            If sWriter IsNot Nothing Then sWriter.Dispose()
            If fStream IsNot Nothing Then fStream.Dispose()
        End Try

        ' Reached only after the lookup succeeded and no exception occurred.
        Return True
    End Function
#End Region
End Class
