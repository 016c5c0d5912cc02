' Writes a bank lockbox validation file: a comma-separated text file of quoted fields, with one
' header line followed by rows that describe each client account. The single function reads
' clients from the Clients table of dsValidations, their transaction accounts from the TA table of
' dsTransAccounts and group-level lockbox codes from the PCGT table. It also fetches the
' management company ID from the Banks table through CaliberData. The flags choose which kinds of
' row appear: base account rows, per-transaction-account rows and prior-account rows, each
' repeated once for every distinct owner name pair. Problems during file output come back as False
' with text in erMsg, while timing and faults go to the method logger.
Imports System.IO
Imports EO.Pdf
Imports BelteLin.SharedFunctions
Imports System.Reflection
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports SharedObjects

Partial Public Class LockboxValidationFile

#Region "Pacific Premier Bank Validation File"

    ''' <summary>
    ''' Output lockbox Pacific Premier Bank validation file
    ''' </summary>
    Private Function OutputLockboxPacificPremierBank(outputPath As String, ByRef dsValidations As DataSet,
        ByRef dsTransAccounts As DataSet,
        bIncludePrior As Boolean, bIncludeCurrent As Boolean, bIncludeAccount2 As Boolean,
        bInclude10Digit As Boolean, bInclude9Digit As Boolean,
        cnString As String, wsURL As String, cnType As AlmeVo.Enums.ConnectionTypes, ByRef erMsg As String) As Boolean
        ' Entry, fault and elapsed-time logging share the same label. The outer Finally logs the
        ' elapsed time on every exit, including the early False returns.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Validation File", New Object() {outputPath, dsValidations, dsTransAccounts, bIncludePrior, bIncludeCurrent, bIncludeAccount2, bInclude10Digit, bInclude9Digit, cnString, wsURL, cnType, erMsg}, False)
        Dim elapsedTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' When current rows are wanted but neither account format is chosen, the
            ' per-transaction-account format is used. The flag is passed ByVal, so the caller's
            ' value is unchanged.
            If bIncludeCurrent And (bInclude10Digit = False) And (bInclude9Digit = False) Then
                bInclude10Digit = True
            End If
            Dim fs As FileStream = Nothing
            Dim sw As StreamWriter = Nothing
            Try
                Dim Data As New CaliberData.Data(cnString, wsURL, cnType)
                ' The output path is appended to erMsg on every call, so erMsg carries it even
                ' when the function succeeds.
                erMsg &= outputPath & vbNewLine
                ' FileMode.Create replaces any existing file at this path.
                fs = New FileStream(outputPath, FileMode.Create, FileAccess.ReadWrite)
                sw = New StreamWriter(fs)
                Dim sSql As String = ""
                Dim sMgmtCoID As String = ""
                ' The bank comes from the class field mBankID, taken as 1 when it is null. Its
                ' MgmtCoID goes into the header line.
                sSql = "SELECT MgmtCoID FROM Banks WHERE BankID = " & xNullFunctions.iNull(mBankID, 1)
                ' On a failed lookup the function returns False. The Finally still disposes the
                ' writer, leaving the newly created file with no lines written.
                If Not Data.SelectScalarString(sSql, sMgmtCoID, erMsg) Then Return False

                'Has the Pacific Premier Bank Header been used
                Dim htClients As New ArrayList
                Dim bHeader As Boolean = False
                If bHeader Then
                    sw.WriteLine(xNullFunctions.dblQNull("HEADER") & " " & xNullFunctions.dblQNull(Date.Today.Year.ToString & xNullFunctions.Ensure2Digits(Date.Today.Month).ToString & xNullFunctions.Ensure2Digits(Date.Today.Day).ToString))
                Else
                    ' The header line holds the quoted management company ID and today's date in
                    ' the current culture's short date format.
                    sw.WriteLine(xNullFunctions.dblQNull(sMgmtCoID) & "," & xNullFunctions.dblQNull(Date.Today.ToShortDateString))
                End If
                ' numRecords counts every data row written, across all row kinds and name passes.
                Dim numRecords As Integer = 0
                For Each c As DataRow In dsValidations.Tables("Clients").Rows
                    Dim sLBID As String = ""
                    Dim sAccountNumber As String = ""
                    Dim dDebtBalance As Decimal = Nothing
                    Dim sFirstName1 As String = ""
                    Dim sLastName1 As String = ""
                    Dim sFirstName2 As String = ""
                    Dim sLastName2 As String = ""
                    Dim sEntity As String = ""
                    Dim sOrgName As String = ""
                    Dim sIndName As String = ""
                    ' A non-empty Entity becomes the last-name column, with an empty first name
                    ' and no second owner. Otherwise the first owner's names are used, falling
                    ' back to DisplayName when LastName1 is blank, and the second owner's names
                    ' are kept for a later pass.
                    If sNull(c("Entity")) <> "" Then
                        sEntity = sNull(c("Entity"))
                    Else
                        sIndName = sNull(c("FirstName1"))
                        If sNull(c("LastName1")) = "" Then
                            sEntity = sNull(c("DisplayName"))
                        Else
                            sEntity = sNull(c("LastName1"))
                        End If
                        sFirstName2 = sNull(c("FirstName2"))
                        sLastName2 = sNull(c("LastName2"))
                    End If
                    Dim FName As String = sIndName
                    Dim LName As String = sEntity
                    Dim ContinueProcessingNames As Boolean = True

                    ' Each pass writes the client's rows under the current name pair, then moves
                    ' to the second owner's pair. For example, John Smith with co-owner Jane Smith
                    ' gives two passes. An entity gives one pass because its second pair is empty,
                    ' and a second pair equal to the first also gives one.
                    While ContinueProcessingNames
                        If bIncludeCurrent Then
                            Dim sOutputString As String = ""
                            sAccountNumber = sNull(c("AccountNumber"))
                            sLBID = sNull(c("LockBoxID"))
                            ' Clients without a lockbox ID are recorded in htClients, each
                            ' ClientID only once.
                            If sLBID = "" Then
                                If Not htClients.Contains(iNull(c("ClientID"), 0)) Then
                                    htClients.Add(iNull(c("ClientID"), 0))
                                End If
                            End If
                            sLBID = PadLeft(sLBID, 6)
                            dDebtBalance = decNull(c("Balance"), 0)
                            Dim sDebtBalance As String = ""
                            ' Zero or negative balances are written as 0, so a credit of -25.50
                            ' appears as 0. Positive values keep Decimal.ToString formatting.
                            If dDebtBalance <= 0 Then
                                sDebtBalance = "0"
                            Else
                                sDebtBalance = dDebtBalance.ToString
                            End If

                            ' This format writes one row per client and name pass, using the
                            ' client's own account number and LockBoxID.
                            If bIncludeCurrent And bInclude9Digit Then
                                sAccountNumber = sNull(c("AccountNumber"))
                                sLBID = sNull(c("LockBoxID"))
                                sLBID = PadLeft(sLBID, 6)
                                sAccountNumber = PadLeft(sAccountNumber, 16)
                                dDebtBalance = decNull(c("Balance"), 0)
                                If dDebtBalance <= 0 Then
                                    sDebtBalance = "0"
                                Else
                                    sDebtBalance = dDebtBalance.ToString
                                End If

                                ' Fields run in this order: lockbox ID, account number, last name,
                                ' first name, display name, balance, street address, city, state
                                ' and zip, then the mailing address parts and the hold flag. Each
                                ' value is cut to its Truncate length and quoted by dblQNull.
                                sOutputString = dblQNull(Truncate(sLBID, 6)) & ","
                                sOutputString &= dblQNull(Truncate(sAccountNumber, 20)) & ","
                                sOutputString &= dblQNull(Truncate(LName, 50)) & ","
                                sOutputString &= dblQNull(Truncate(FName, 50)) & ","
                                sOutputString &= dblQNull(Truncate(sNull(c("DisplayName")), 100)) & ","
                                sOutputString &= dblQNull(sDebtBalance) & ","
                                sOutputString &= dblQNull(Truncate(GetAddress1(c), 100)) & ","
                                sOutputString &= dblQNull(Truncate(sNull(c("City")), 50)) & ","
                                sOutputString &= dblQNull(Truncate(sNull(c("State")), 20)) & ","
                                sOutputString &= dblQNull(Truncate(sNull(c("ZipCode")), 15)) & ","
                                sOutputString &= dblQNull(Truncate(GetMailingAddress1(c), 100)) & ","
                                sOutputString &= dblQNull(Truncate(sNull(c("MailingCity")), 50)) & ","
                                sOutputString &= dblQNull(Truncate(sNull(c("MailingState")), 20)) & ","
                                sOutputString &= dblQNull(Truncate(sNull(c("MailingZip")), 25)) & ","
                                Dim sHold As String
                                sHold = ""
                                If CBool(bNull(c("Hold"))) Then
                                    sHold = "Y"
                                Else
                                    sHold = "N"
                                End If
                                If CBool(bNull(c("Hold"))) Then
                                    sHold = "HOLD"
                                Else
                                    sHold = ""
                                End If

                                ' The hold column is HOLD for held clients and empty otherwise.
                                sOutputString &= dblQNull(sHold)
                                ' Each finished row goes through ClearStringOfSpecialChars before
                                ' it is written.
                                sw.WriteLine(ClearStringOfSpecialChars(sOutputString))
                                numRecords += 1
                            End If

                            ' This format writes one row per transaction account of the client in
                            ' the TA table. A client with no such rows gets no rows of this kind.
                            If bIncludeCurrent And bInclude10Digit Then
                                Dim drTA As DataRow() = dsTransAccounts.Tables("TA").Select("ClientID = " & iNull(c("ClientID"), 1))
                                Dim r As Integer = 0
                                While r < drTA.Length
                                    Dim dr As DataRow = drTA(r)
                                    ' With AccountNumbersRun set, the SystemTAcctID is appended
                                    ' directly to the base account number. Otherwise a hyphen and
                                    ' the TAcctID passed through Ensure2Digits are appended.
                                    If bNull(c("AccountNumbersRun")) Then
                                        sAccountNumber = sNull(c("AccountNumber")) & sNull(dr("SystemTAcctID"))
                                    Else
                                        sAccountNumber = sNull(c("AccountNumber")) & "-" & Ensure2Digits(CInt(iNull(dr("TAcctID"), 0)))
                                    End If
                                    sLBID = sNull(c("LockBoxID"))

                                    ' A group-level lockbox code set for this client, group and
                                    ' transaction account replaces the client's LockBoxID. When
                                    ' several rows match, the last one returned by Select wins;
                                    ' with no match the client's own ID stays.
                                    Dim drLB As DataRow() = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & iNull(c("ClientID"), 0) & " AND GroupID = " & iNull(c("GroupID"), 0) & " AND TAcctID = " & iNull(dr("TAcctID"), 0))
                                    Dim z As Integer = 0
                                    While z < drLB.Length
                                        sLBID = sNull(drLB(z)("LockboxCode"))
                                        z += 1
                                    End While
                                    sLBID = PadLeft(sLBID, 6)
                                    sAccountNumber = PadLeft(sAccountNumber, 16)
                                    ' Each transaction-account row repeats the client's full
                                    ' Balance rather than an amount for that account.
                                    dDebtBalance = decNull(c("Balance"), 0)
                                    If dDebtBalance <= 0 Then
                                        sDebtBalance = "0"
                                    Else
                                        sDebtBalance = dDebtBalance.ToString
                                    End If

                                    sOutputString = dblQNull(Truncate(sLBID, 6)) & ","
                                    sOutputString &= dblQNull(Truncate(sAccountNumber, 20)) & ","
                                    sOutputString &= dblQNull(Truncate(LName, 50)) & ","
                                    sOutputString &= dblQNull(Truncate(FName, 50)) & ","
                                    sOutputString &= dblQNull(Truncate(sNull(c("DisplayName")), 100)) & ","
                                    sOutputString &= dblQNull(sDebtBalance) & ","
                                    sOutputString &= dblQNull(Truncate(GetAddress1(c), 100)) & ","
                                    sOutputString &= dblQNull(Truncate(sNull(c("City")), 50)) & ","
                                    sOutputString &= dblQNull(Truncate(sNull(c("State")), 20)) & ","
                                    sOutputString &= dblQNull(Truncate(sNull(c("ZipCode")), 15)) & ","
                                    sOutputString &= dblQNull(Truncate(GetMailingAddress1(c), 100)) & ","
                                    sOutputString &= dblQNull(Truncate(sNull(c("MailingCity")), 50)) & ","
                                    sOutputString &= dblQNull(Truncate(sNull(c("MailingState")), 20)) & ","
                                    sOutputString &= dblQNull(Truncate(sNull(c("MailingZip")), 25)) & ","
                                    Dim sHold As String
                                    sHold = ""
                                    If CBool(bNull(c("Hold"))) Then
                                        sHold = "Y"
                                    Else
                                        sHold = "N"
                                    End If
                                    If CBool(bNull(c("Hold"))) Then
                                        sHold = "HOLD"
                                    Else
                                        sHold = ""
                                    End If

                                    sOutputString &= dblQNull(sHold)
                                    sw.WriteLine(ClearStringOfSpecialChars(sOutputString))
                                    numRecords += 1
                                    r += 1
                                End While
                            End If
                        End If

                        ' Prior-account rows depend only on bIncludePrior and a non-empty
                        ' PriorAccountNumber, not on bIncludeCurrent. They always use the client's
                        ' own LockBoxID without the group override.
                        If sNull(c("PriorAccountNumber")) <> "" And bIncludePrior Then
                            sLBID = sNull(c("LockBoxID"))
                            sAccountNumber = sNull(c("PriorAccountNumber"))
                            sLBID = PadLeft(sLBID, 6)
                            sAccountNumber = PadLeft(sAccountNumber, 16)
                            dDebtBalance = decNull(c("Balance"), 0)
                            Dim sDebtBalance As String = ""
                            If dDebtBalance <= 0 Then
                                sDebtBalance = "0"
                            Else
                                sDebtBalance = dDebtBalance.ToString
                            End If
                            Dim sOutputString As String
                            sOutputString = ""
                            sOutputString = dblQNull(Truncate(sLBID, 6)) & ","
                            sOutputString &= dblQNull(Truncate(sAccountNumber, 20)) & ","
                            sOutputString &= dblQNull(Truncate(LName, 50)) & ","
                            sOutputString &= dblQNull(Truncate(FName, 50)) & ","
                            sOutputString &= dblQNull(Truncate(sNull(c("DisplayName")), 100)) & ","
                            sOutputString &= dblQNull(sDebtBalance) & ","
                            sOutputString &= dblQNull(Truncate(GetAddress1(c), 100)) & ","
                            sOutputString &= dblQNull(Truncate(sNull(c("City")), 50)) & ","
                            sOutputString &= dblQNull(Truncate(sNull(c("State")), 20)) & ","
                            sOutputString &= dblQNull(Truncate(sNull(c("ZipCode")), 15)) & ","
                            sOutputString &= dblQNull(Truncate(GetMailingAddress1(c), 100)) & ","
                            sOutputString &= dblQNull(Truncate(sNull(c("MailingCity")), 50)) & ","
                            sOutputString &= dblQNull(Truncate(sNull(c("MailingState")), 20)) & ","
                            sOutputString &= dblQNull(Truncate(sNull(c("MailingZip")), 25)) & ","
                            Dim sHold As String
                            sHold = ""
                            If CBool(bNull(c("Hold"))) Then
                                sHold = "HOLD"
                            Else
                                sHold = ""
                            End If

                            sOutputString &= dblQNull(sHold)
                            sw.WriteLine(ClearStringOfSpecialChars(sOutputString))
                            numRecords += 1
                        End If

                        ' Switching to the second pair when it differs, and stopping when it
                        ' matches, ends the loop after at most two passes. A pair that is entirely
                        ' empty stops it at once through the next check.
                        If FName <> sFirstName2 Or LName <> sLastName2 Then
                            FName = sFirstName2
                            LName = sLastName2
                        Else
                            ContinueProcessingNames = False
                        End If
                        If FName = "" And LName = "" Then
                            ContinueProcessingNames = False
                        End If
                    End While
                Next

                If bHeader Then
                    sw.WriteLine(xNullFunctions.dblQNull("TRAILER") & " " & dblQNull(SharedObjects.Functions.PadValueLeft(numRecords.ToString, 8)))
                End If
                ' Flushing and closing here completes the file on success. The Finally below
                ' disposes again, which also covers early returns and exceptions; a second Dispose
                ' of these streams does nothing more.
                sw.Flush()
                fs.Flush()
                sw.Close()
                fs.Close()
                sw.Dispose()
                fs.Dispose()
            Catch ex As Exception
                ' Errors during file output are added to erMsg and reported as False instead of
                ' being thrown.
                erMsg &= ex.Message
                Return False

            Finally
                If sw IsNot Nothing Then sw.Dispose()
                If fs IsNot Nothing Then fs.Dispose()
            End Try
            ' True means every client row was processed and the file was closed.
            Return True

        Catch ex As Exception
            ' Only exceptions raised outside the file-output block reach here. They are logged as
            ' faults and rethrown to the caller.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            elapsedTimer.[Stop]()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), elapsedTimer.ElapsedMilliseconds, "AR.Create Validation File")
        End Try
    End Function

#End Region

End Class
