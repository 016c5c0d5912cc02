' Builds a comma-separated lockbox validation file. It starts with a header line holding the
' management company identifier read from MgmtCoSettings and today's date, then writes
' sixteen-field detail lines for each row of the Clients table in dsValidations. For each client
' it can write a line for the main account number, one line per matching transaction account in
' dsTransAccounts, the same pair for AccountNumber2, and one line for PriorAccountNumber, each
' controlled by the caller's flags. On a transaction-account line the lockbox code can be replaced
' by a code from the PCGT table. Failures come back as False with erMsg, and MethodTimeLogger
' records timing and unexpected faults.
Imports System.IO
Imports System.Reflection
Imports CaliberData
Imports AlmeVo.xNullFunctions
Imports AlmeVo
Imports talbero.datavault.sdk
Imports LoggingService

Partial Public Class LockboxValidationFile

    ''' <summary>
    ''' Returns True when the whole file was written, and False when the company-ID query fails or
    ''' any exception occurs inside the inner block; for an exception, erMsg carries its message.
    ''' bIncludeCurrent controls the main-account line and its transaction-account lines,
    ''' bIncludeAccount2 and bIncludePrior control the other two account sources, and
    ''' transaction-account lines are written only when bRemoveTAcctExtension is False.
    ''' </summary>
    Private Function OutputLockboxPayleaseStyle1( _
                                ByVal outputPath As String, _
                                ByRef dsValidations As DataSet, _
                                ByRef dsTransAccounts As DataSet, _
                                ByVal bRemoveTAcctExtension As Boolean, _
                                ByVal bIncludePrior As Boolean, _
                                ByVal bIncludeCurrent As Boolean, _
                                ByVal bIncludeAccount2 As Boolean, _
                                ByVal cnString As String, _
                                ByVal wsURLStr As String, _
                                ByVal cnType As Enums.ConnectionTypes, _
                                ByRef erMsg As String) As Boolean

        ' Records entry with every argument value before any work is done, pairing with the Log
        ' call in the outer Finally.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AR.Create Validation File", New Object() {outputPath, dsValidations, dsTransAccounts, bRemoveTAcctExtension, bIncludePrior, bIncludeCurrent, bIncludeAccount2, cnString, wsURLStr, cnType, erMsg}, False)

        ' The timer covers the whole method, including early False returns, because it is stopped
        ' in the outer Finally.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' This outer block only logs: it sees exceptions that escape the inner handler, records
        ' them as faults and rethrows them unchanged.
        Try
        ' Writer and stream are declared outside the inner Try so the inner Finally can dispose
        ' whichever of them was created before a failure.
        Dim sFile As IO.FileStream = Nothing
        Dim s As StreamWriter = Nothing
        Try
            ' This connection, built from the three connection arguments, serves only the
            ' company-ID query below.
            Dim cn As New Data(cnString, wsURLStr, cnType)
            ' FileMode.Create replaces any existing file at outputPath, so a failed run leaves a
            ' partial or empty file in place of the earlier one.
            sFile = New FileStream(outputPath, FileMode.Create, FileAccess.ReadWrite)
            s = New StreamWriter(sFile)
            Dim strSQL As String = ""
            Dim val As String = ""
            strSQL = "SELECT PayleaseMgmtCoID from MgmtCoSettings"
            ' If the lookup fails, the method returns before writing the header; the newly created
            ' file stays empty and the Finally still releases it.
            If cn.SelectScalarString(strSQL, val, erMsg) = False Then
                Return False
            Else
                ' The header line holds the company value and today's date in the current
                ' culture's short date format, each passed through dblQNull.
                s.WriteLine(dblQNull(val) & "," & dblQNull(Date.Today.ToShortDateString))
                ' Each client row yields zero or more lines depending on the flags and on which
                ' account fields are filled; rows are written in table order.
                For Each aRow As DataRow In dsValidations.Tables("Clients").Rows
                    Dim strBank As String = ""
                    Dim strAcct As String = ""
                    Dim decBal As Decimal = 0.0
                    Dim strBal As String = ""
                    Dim strLine As String = ""
                    Dim strFirstname As String = ""
                    Dim strMI As String = ""
                    Dim strLastname As String = ""
                    Dim strFirstname2 As String = ""
                    Dim strLastname2 As String = ""
                    Dim strHold As String = ""

                    ' Entity clients put the entity name in the last-name column, with an empty
                    ' first name and no second name. Person clients use FirstName1 and fall back
                    ' to DisplayName when LastName1 is empty.
                    If sNull(aRow("Entity")) <> "" Then
                        strLastname = sNull(aRow("Entity"))
                    Else
                        strFirstname = sNull(aRow("FirstName1"))
                        If sNull(aRow("LastName1")) = "" Then
                            strLastname = sNull(aRow("DisplayName"))
                        Else
                            strLastname = sNull(aRow("LastName1"))
                        End If
                        strFirstname2 = sNull(aRow("FirstName2"))
                        strLastname2 = sNull(aRow("LastName2"))
                    End If

                    ' These names go on the lines being written. They start as the primary name
                    ' and switch to the second name partway through the loop body.
                    Dim strRecordType1Firstname As String = strFirstname
                    Dim strRecordType1Lastname As String = strLastname
                    Dim bKeepGoing As Boolean = True

                    ' Although written as a loop, the body runs once per client. After the first
                    ' name-switch test, the current names always equal the second names, either by
                    ' assignment or because they already did, so the second identical test always
                    ' clears bKeepGoing.
                    Do While bKeepGoing
                        If bIncludeCurrent Then
                            strLine = ""
                            strAcct = sNull(aRow("AccountNumber"))
                            strBank = sNull(aRow("LockBoxID"))
                            ' The account is padded first and the padded value is then passed to
                            ' Truncate with a limit of 20.
                            strAcct = PadLeft(strAcct, 16)

                            decBal = decNull(aRow("Balance"))
                            ' Zero and negative balances are both written as 0. Positive balances
                            ' use Decimal.ToString, which follows the current culture: 125.40
                            ' stays 125.40, and -12.50 becomes 0.
                            If decBal <= 0 Then
                                strBal = "0"
                            Else
                                strBal = decBal.ToString
                            End If
                            ' Every detail line uses this field order: lockbox, account, last
                            ' name, first name, display name, balance, service address, city,
                            ' state, zip, mailing address, mailing city, mailing state, mailing
                            ' zip, hold, email. That is sixteen fields and fifteen commas. The
                            ' three other builders below repeat the same order and limits, so a
                            ' layout change must be made in all four.
                            strLine = dblQNull(Truncate(strBank, 10)) & ","
                            strLine = strLine & dblQNull(Truncate(strAcct, 20)) & ","
                            strLine = strLine & dblQNull(Truncate(strRecordType1Lastname, 50)) & ","
                            strLine = strLine & dblQNull(Truncate(strRecordType1Firstname, 50)) & ","
                            ' DisplayName gets its own column even when it already supplied the
                            ' last name.
                            strLine = strLine & dblQNull(Truncate(sNull(aRow("DisplayName")), 100)) & ","
                            strLine = strLine & dblQNull(strBal) & ","
                            strLine = strLine & dblQNull(Truncate(GetAddress1(aRow), 100)) & ","
                            strLine = strLine & dblQNull(Truncate(sNull(aRow("City")), 50)) & ","
                            strLine = strLine & dblQNull(Truncate(sNull(aRow("State")), 20)) & ","
                            strLine = strLine & dblQNull(Truncate(sNull(aRow("ZipCode")), 15)) & ","

                            strLine = strLine & dblQNull(Truncate(GetMailingAddress1(aRow), 100)) & ","
                            strLine = strLine & dblQNull(Truncate(sNull(aRow("MailingCity")), 50)) & ","
                            strLine = strLine & dblQNull(Truncate(sNull(aRow("MailingState")), 20)) & ","
                            strLine = strLine & dblQNull(Truncate(sNull(aRow("MailingZip")), 25)) & ","
                            ' The next test overwrites the Y/N value, so only HOLD or an empty
                            ' string reaches the line.
                            strHold = ""
                            If bNull(aRow("Hold")) Then
                                strHold = "Y"
                            Else
                                strHold = "N"
                            End If
                            If bNull(aRow("Hold")) Then
                                strHold = "HOLD"
                            Else
                                strHold = ""
                            End If
                            strLine = strLine & dblQNull(strHold) & ","
                            strLine = strLine & dblQNull(sNull(aRow("Email")))

                            ' The whole assembled line, separators included, passes through
                            ' ClearStringOfSpecialChars before it is written.
                            s.WriteLine(ClearStringOfSpecialChars(strLine))

                            ' Transaction-account lines follow the main-account line only when
                            ' extensions are kept. Inside this block bRemoveTAcctExtension is
                            ' False, so each IIf always takes the suffix branch.
                            If bRemoveTAcctExtension = False Then
                                ' The client ID is concatenated into the DataTable filter
                                ' expression, so the value from iNull must render as a plain
                                ' number for Select to parse it.
                                Dim fRows() As DataRow = dsTransAccounts.Tables("TA").Select("ClientID = " & iNull(aRow("ClientID"), 1))
                                Dim fRow As DataRow
                                For Each fRow In fRows
                                    ' When AccountNumbersRun is set, the suffix is SystemTAcctID
                                    ' as stored; otherwise it is a hyphen followed by
                                    ' Ensure2Digits applied to TAcctID.
                                    If bNull(aRow("AccountNumbersRun")) Then
                                        strAcct = sNull(aRow("AccountNumber")) & IIf(bRemoveTAcctExtension, "", sNull(fRow("SystemTAcctID")))
                                    Else
                                        strAcct = sNull(aRow("AccountNumber")) & IIf(bRemoveTAcctExtension, "", "-" & Ensure2Digits(CInt(iNull(fRow("TAcctID")))))
                                    End If

                                    ' The bank starts as the client's LockBoxID and is replaced by
                                    ' LockboxCode from any group-level PCGT row matching client,
                                    ' group and transaction account. If several rows match, the
                                    ' last in Select order wins; if none match, LockBoxID stays.
                                    strBank = sNull(aRow("LockBoxID"))

                                    Dim lr() As DataRow
                                    lr = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & iNull(aRow("ClientID")) & " AND GroupID = " & iNull(aRow("GroupID")) & " AND TAcctID = " & iNull(fRow("TAcctID")))
                                    Dim myLRow As DataRow
                                    For Each myLRow In lr
                                        strBank = sNull(myLRow("LockboxCode"))
                                    Next

                                    strAcct = PadLeft(strAcct, 16)
                                    ' This is the client's balance, not a per-transaction-account
                                    ' amount, so every extended line repeats the same figure.
                                    decBal = decNull(aRow("Balance"))
                                    If decBal <= 0 Then
                                        strBal = "0"
                                    Else
                                        strBal = decBal.ToString
                                    End If
                                    strLine = dblQNull(Truncate(strBank, 10)) & ","
                                    strLine = strLine & dblQNull(Truncate(strAcct, 20)) & ","
                                    strLine = strLine & dblQNull(Truncate(strRecordType1Lastname, 50)) & ","
                                    strLine = strLine & dblQNull(Truncate(strRecordType1Firstname, 50)) & ","
                                    strLine = strLine & dblQNull(Truncate(sNull(aRow("DisplayName")), 100)) & ","
                                    strLine = strLine & dblQNull(strBal) & ","
                                    strLine = strLine & dblQNull(Truncate(GetAddress1(aRow), 100)) & ","
                                    strLine = strLine & dblQNull(Truncate(sNull(aRow("City")), 50)) & ","
                                    strLine = strLine & dblQNull(Truncate(sNull(aRow("State")), 20)) & ","
                                    strLine = strLine & dblQNull(Truncate(sNull(aRow("ZipCode")), 15)) & ","

                                    strLine = strLine & dblQNull(Truncate(GetMailingAddress1(aRow), 100)) & ","
                                    strLine = strLine & dblQNull(Truncate(sNull(aRow("MailingCity")), 50)) & ","
                                    strLine = strLine & dblQNull(Truncate(sNull(aRow("MailingState")), 20)) & ","
                                    strLine = strLine & dblQNull(Truncate(sNull(aRow("MailingZip")), 25)) & ","
                                    strHold = ""
                                    If bNull(aRow("Hold")) Then
                                        strHold = "Y"
                                    Else
                                        strHold = "N"
                                    End If
                                    If bNull(aRow("Hold")) Then
                                        strHold = "HOLD"
                                    Else
                                        strHold = ""
                                    End If
                                    strLine = strLine & dblQNull(strHold) & ","
                                    strLine = strLine & dblQNull(sNull(aRow("Email")))

                                    s.WriteLine(ClearStringOfSpecialChars(strLine))

                                Next
                            End If
                        End If
                        ' AccountNumber2 lines do not depend on bIncludeCurrent. They need a
                        ' non-empty AccountNumber2 and bIncludeAccount2.
                        If sNull(aRow("AccountNumber2")) <> "" And bIncludeAccount2 Then
                            strBank = sNull(aRow("LockBoxID"))
                            strAcct = sNull(aRow("AccountNumber2"))
                            strAcct = PadLeft(strAcct, 16)
                            decBal = decNull(aRow("Balance"))
                            strBal = ""
                            If decBal <= 0 Then
                                strBal = "0"
                            Else
                                strBal = decBal.ToString
                            End If
                            strLine = ""
                            strLine = dblQNull(Truncate(strBank, 10)) & ","
                            strLine = strLine & dblQNull(Truncate(strAcct, 20)) & ","
                            strLine = strLine & dblQNull(Truncate(strRecordType1Lastname, 50)) & ","
                            strLine = strLine & dblQNull(Truncate(strRecordType1Firstname, 50)) & ","
                            strLine = strLine & dblQNull(Truncate(sNull(aRow("DisplayName")), 100)) & ","
                            strLine = strLine & dblQNull(strBal) & ","
                            strLine = strLine & dblQNull(Truncate(GetAddress1(aRow), 100)) & ","
                            strLine = strLine & dblQNull(Truncate(sNull(aRow("City")), 50)) & ","
                            strLine = strLine & dblQNull(Truncate(sNull(aRow("State")), 20)) & ","
                            strLine = strLine & dblQNull(Truncate(sNull(aRow("ZipCode")), 15)) & ","

                            strLine = strLine & dblQNull(Truncate(GetMailingAddress1(aRow), 100)) & ","
                            strLine = strLine & dblQNull(Truncate(sNull(aRow("MailingCity")), 50)) & ","
                            strLine = strLine & dblQNull(Truncate(sNull(aRow("MailingState")), 20)) & ","
                            strLine = strLine & dblQNull(Truncate(sNull(aRow("MailingZip")), 25)) & ","
                            ' This builder sets only HOLD or empty, which gives the same column
                            ' value as the other builders.
                            strHold = ""
                            If bNull(aRow("Hold")) Then
                                strHold = "HOLD"
                            Else
                                strHold = ""
                            End If
                            strLine = strLine & dblQNull(strHold) & ","
                            strLine = strLine & dblQNull(sNull(aRow("Email")))

                            s.WriteLine(ClearStringOfSpecialChars(strLine))

                            ' Extended AccountNumber2 lines always use the
                            ' hyphen-plus-Ensure2Digits(TAcctID) suffix. AccountNumbersRun is not
                            ' checked here, so SystemTAcctID never appears on these lines.
                            If bRemoveTAcctExtension = False Then
                                Dim fRows() As DataRow = dsTransAccounts.Tables("TA").Select("ClientID = " & iNull(aRow("ClientID"), 1))
                                Dim fRow As DataRow
                                For Each fRow In fRows
                                    strAcct = sNull(aRow("AccountNumber2")) & IIf(bRemoveTAcctExtension, "", "-" & Ensure2Digits(CInt(iNull(fRow("TAcctID")))))

                                    strBank = sNull(aRow("LockBoxID"))

                                    Dim lr() As DataRow
                                    ' The same group-level override applies here: the last
                                    ' matching PCGT LockboxCode replaces LockBoxID.
                                    lr = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & iNull(aRow("ClientID")) & " AND GroupID = " & iNull(aRow("GroupID")) & " AND TAcctID = " & iNull(fRow("TAcctID")))
                                    Dim myLRow As DataRow
                                    For Each myLRow In lr
                                        strBank = sNull(myLRow("LockboxCode"))
                                    Next

                                    strAcct = PadLeft(strAcct, 16)
                                    decBal = decNull(aRow("Balance"))
                                    If decBal <= 0 Then
                                        strBal = "0"
                                    Else
                                        strBal = decBal.ToString
                                    End If
                                    strLine = dblQNull(Truncate(strBank, 10)) & ","
                                    strLine = strLine & dblQNull(Truncate(strAcct, 20)) & ","
                                    strLine = strLine & dblQNull(Truncate(strRecordType1Lastname, 50)) & ","
                                    strLine = strLine & dblQNull(Truncate(strRecordType1Firstname, 50)) & ","
                                    strLine = strLine & dblQNull(Truncate(sNull(aRow("DisplayName")), 100)) & ","
                                    strLine = strLine & dblQNull(strBal) & ","
                                    strLine = strLine & dblQNull(Truncate(GetAddress1(aRow), 100)) & ","
                                    strLine = strLine & dblQNull(Truncate(sNull(aRow("City")), 50)) & ","
                                    strLine = strLine & dblQNull(Truncate(sNull(aRow("State")), 20)) & ","
                                    strLine = strLine & dblQNull(Truncate(sNull(aRow("ZipCode")), 15)) & ","

                                    strLine = strLine & dblQNull(Truncate(GetMailingAddress1(aRow), 100)) & ","
                                    strLine = strLine & dblQNull(Truncate(sNull(aRow("MailingCity")), 50)) & ","
                                    strLine = strLine & dblQNull(Truncate(sNull(aRow("MailingState")), 20)) & ","
                                    strLine = strLine & dblQNull(Truncate(sNull(aRow("MailingZip")), 25)) & ","
                                    strHold = ""
                                    If bNull(aRow("Hold")) Then
                                        strHold = "Y"
                                    Else
                                        strHold = "N"
                                    End If
                                    If bNull(aRow("Hold")) Then
                                        strHold = "HOLD"
                                    Else
                                        strHold = ""
                                    End If
                                    strLine = strLine & dblQNull(strHold) & ","
                                    strLine = strLine & dblQNull(sNull(aRow("Email")))

                                    s.WriteLine(ClearStringOfSpecialChars(strLine))
                                Next
                            End If

                        End If
                        ' Switches the active names to the second name before the prior-account
                        ' line is built. Example: with FirstName1 Ann, LastName1 Lee, FirstName2
                        ' Bo and LastName2 Lee, the main and AccountNumber2 lines carry Lee/Ann
                        ' and the PriorAccountNumber line carries Lee/Bo. With no second name,
                        ' entity clients included, the names become empty and the prior line's
                        ' name columns are empty.
                        If strRecordType1Firstname <> strFirstname2 Or strRecordType1Lastname <> strLastname2 Then
                            strRecordType1Firstname = strFirstname2
                            strRecordType1Lastname = strLastname2
                        Else
                            bKeepGoing = False
                        End If
                        ' Both names being empty ends the loop after this pass, but the
                        ' prior-account block below still runs in the current pass.
                        If strRecordType1Firstname = "" And strRecordType1Lastname = "" Then
                            bKeepGoing = False
                        End If
                        ' At most one prior-account line is written per client, and it has no
                        ' transaction-account variants.
                        If sNull(aRow("PriorAccountNumber")) <> "" And bIncludePrior Then
                            strBank = sNull(aRow("LockBoxID"))
                            strAcct = sNull(aRow("PriorAccountNumber"))
                            strAcct = PadLeft(strAcct, 16)
                            decBal = decNull(aRow("Balance"))
                            strBal = ""
                            If decBal <= 0 Then
                                strBal = "0"
                            Else
                                strBal = decBal.ToString
                            End If
                            strLine = ""
                            strLine = dblQNull(Truncate(strBank, 10)) & ","
                            strLine = strLine & dblQNull(Truncate(strAcct, 20)) & ","
                            strLine = strLine & dblQNull(Truncate(strRecordType1Lastname, 50)) & ","
                            strLine = strLine & dblQNull(Truncate(strRecordType1Firstname, 50)) & ","
                            strLine = strLine & dblQNull(Truncate(sNull(aRow("DisplayName")), 100)) & ","
                            strLine = strLine & dblQNull(strBal) & ","
                            strLine = strLine & dblQNull(Truncate(GetAddress1(aRow), 100)) & ","
                            strLine = strLine & dblQNull(Truncate(sNull(aRow("City")), 50)) & ","
                            strLine = strLine & dblQNull(Truncate(sNull(aRow("State")), 20)) & ","
                            strLine = strLine & dblQNull(Truncate(sNull(aRow("ZipCode")), 15)) & ","

                            strLine = strLine & dblQNull(Truncate(GetMailingAddress1(aRow), 100)) & ","
                            strLine = strLine & dblQNull(Truncate(sNull(aRow("MailingCity")), 50)) & ","
                            strLine = strLine & dblQNull(Truncate(sNull(aRow("MailingState")), 20)) & ","
                            strLine = strLine & dblQNull(Truncate(sNull(aRow("MailingZip")), 25)) & ","
                            strHold = ""
                            If bNull(aRow("Hold")) Then
                                strHold = "HOLD"
                            Else
                                strHold = ""
                            End If
                            strLine = strLine & dblQNull(strHold) & ","
                            strLine = strLine & dblQNull(sNull(aRow("Email")))

                            s.WriteLine(ClearStringOfSpecialChars(strLine))
                        End If
                        ' By this point the names already equal the second names, so this test
                        ' always takes the Else branch and ends the loop.
                        If strRecordType1Firstname <> strFirstname2 Or strRecordType1Lastname <> strLastname2 Then
                            strRecordType1Firstname = strFirstname2
                            strRecordType1Lastname = strLastname2
                        Else
                            bKeepGoing = False
                        End If
                        If strRecordType1Firstname = "" And strRecordType1Lastname = "" Then
                            bKeepGoing = False
                        End If
                    Loop
                Next
                ' Flush and close run on the success path only. The Finally then disposes the
                ' writer again, which has no further effect on an already closed StreamWriter.
                s.Flush()
                sFile.Flush()
                s.Close()
                sFile.Close()
                s.Dispose()
                sFile.Dispose()
            End If

        Catch Ex As Exception
            ' Any failure inside, such as a missing table or column, is reported through erMsg and
            ' a False return instead of propagating, so the outer Catch never sees it.
            erMsg = Ex.Message
            Return False
        Finally
            ' Disposing the StreamWriter also closes the FileStream beneath it. The stream is
            ' disposed directly only when the writer was never created, for example when the file
            ' opened but creating the writer failed.
            If s IsNot Nothing Then
                s.Dispose()
            ElseIf sFile IsNot Nothing Then
                sFile.Dispose()
            End If
        End Try
        ' Reached only after the file was completed; the earlier Return statements bypass it.
        Return True
        Catch exLog As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, exLog)
            Throw
        Finally
            ' Runs on every exit path, so elapsed time is logged for True, False and rethrown
            ' outcomes alike.
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Create Validation File")
        End Try
    End Function

End Class
