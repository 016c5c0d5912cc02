' Builds two text files from the client rows of dsValidations: a main lockbox file with one
' quoted, space-separated "A" record per account key and account holder, and a stop file that
' lists the bare account keys of clients on hold. Each client row is resolved once into names, an
' address, a hold flag and a balance text. Those values are then repeated into records for the
' current account, one record set per transaction account, the prior account and the second
' account, as the three Boolean switches allow. Both streams are opened before a bank lookup
' query, and the method returns False with erMsg when that lookup fails or any step throws. The
' whole run is timed and logged through MethodTimeLogger.
Imports CaliberData
Imports AlmeVo
Imports AlmeVo.Enums
Imports System.IO
Imports System.Reflection
Imports talbero.datavault.sdk
Imports PayLeaseAPI.PayLeaseTypes
Imports SharedObjects
Imports UtilityClasses
Imports LoggingService

Partial Public Class LockboxValidationFile

    ''' <summary>
    ''' Returns True once both files are fully written and closed, and False when the bank lookup
    ''' fails or an exception is raised inside the inner Try. The flags bIncludeCurrent,
    ''' bIncludePrior and bIncludeAccount2 act independently, so any combination of the three record
    ''' groups can be produced. With all three False, both files are still created but stay empty.
    ''' </summary>
    Private Function OutputLockboxFileUSBankStyleCA(outputPath As String, STOPFileoutputPath As String, ByRef dsValidations As DataSet, ByRef dsTransAccounts As DataSet, bRemoveTAcctExtension As Boolean, bIncludePrior As Boolean, bIncludeCurrent As Boolean, bIncludeAccount2 As Boolean, cnString As String, wsURLStr As String, cnType As ConnectionTypes, ByRef erMsg As String) As Boolean
        Dim currentMethod As MethodBase = MethodBase.GetCurrentMethod()
        ' Logging is bracketed: Enter here, Fault in the outer Catch and Log with the elapsed
        ' milliseconds in the outer Finally, so each call produces a timing entry whether it
        ' succeeds or not.
        MethodTimeLogger.Enter(currentMethod, "AR.Create Validation File", New Object() {outputPath, STOPFileoutputPath, dsValidations, dsTransAccounts, bRemoveTAcctExtension, bIncludePrior, bIncludeCurrent, bIncludeAccount2, cnString, wsURLStr, cnType, erMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim returnVal As Boolean
            ' The four stream variables start as Nothing and are declared outside the inner Try,
            ' so its Finally can dispose whichever of them were opened before a failure.
            Dim OutputFile As System.IO.FileStream = Nothing
            Dim sW As StreamWriter = Nothing
            Dim STOPOutputFile As System.IO.FileStream = Nothing
            Dim sWSTOP As StreamWriter = Nothing
            Try
                ' The data access object is built from the connection settings passed in and is
                ' used in this method only for the bank lookup below.
                Dim validations As New Data(cnString, wsURLStr, cnType)

                ' FileMode.Create replaces any existing file, so both output files are truncated
                ' before the bank lookup runs; if that lookup fails, the caller is left with two
                ' empty files.
                OutputFile = New System.IO.FileStream(outputPath, FileMode.Create, FileAccess.ReadWrite)
                sW = New StreamWriter(OutputFile)

                STOPOutputFile = New System.IO.FileStream(STOPFileoutputPath, FileMode.Create, FileAccess.ReadWrite)
                sWSTOP = New StreamWriter(STOPOutputFile)

                Dim sSQL As String = ""
                Dim strValue As String = ""
                Dim iCounter As Integer
                Dim drV As DataRow
                Dim dAmount As Decimal
                Dim sBalance As String
                Dim sLine As String
                Dim cFirstName As String
                Dim cLastName As String
                Dim cFirstName2 As String
                Dim cLastName2 As String
                Dim pmAddr As String
                Dim pmAddr2 As String
                Dim pmCity As String
                Dim pmState As String
                Dim pmZip As String
                Dim pmCountry As String

                Dim bStopFlag As Boolean
                Dim poLockboxNumber As String
                Dim drArray() As DataRow
                Dim iX As Integer
                Dim drX As DataRow
                Dim sLockCode As String
                Dim drArray2() As DataRow
                Dim iY As Integer

                Dim poLockboxNumberP As String
                Dim poLockboxNumberA2 As String

                ' A failed lookup ends the method with False before any client row is read; erMsg
                ' is handed to SelectScalarString for its message, and the Finally below still
                ' disposes the streams that are already open.
                sSQL = "SELECT MgmtCoID FROM Banks WHERE BankID = " & xNullFunctions.iNull(mBankID, 1, True)
                If Not validations.SelectScalarString(sSQL, strValue, erMsg) Then
                    Return False
                End If

                ' iCounter counts stop-file lines across all clients; it goes up once per account
                ' key written to the stop file, not once per holder record.
                iCounter = 0
                ' Each row of the Clients table yields zero or more main-file records. A column
                ' referenced below that is missing from the table raises an exception, which the
                ' inner Catch turns into a False result.
                For Each drV In dsValidations.Tables("Clients").Rows
                    ' The per-client values are reset at the top of each pass so nothing from the
                    ' previous client reaches this one's records, in particular the second-holder
                    ' names that decide whether extra records are written.
                    dAmount = 0
                    sBalance = ""
                    sLine = ""
                    cFirstName = ""
                    cLastName = ""
                    cFirstName2 = ""
                    cLastName2 = ""
                    ' A non-empty entity name fills the last-name column on its own: the first
                    ' name stays blank and the second-holder names stay empty, so entity clients
                    ' never get second-holder records. Otherwise LastName1 is used, with
                    ' DisplayName as the fallback when it is blank.
                    If xNullFunctions.sNull(drV("Entity"), 0, True) <> "" Then
                        cLastName = xNullFunctions.sNull(drV("Entity"), 0, True)
                    Else
                        cFirstName = xNullFunctions.sNull(drV("FirstName1"), 0, True)
                        If xNullFunctions.sNull(drV("LastName1"), 0, True) = "" Then
                            cLastName = xNullFunctions.sNull(drV("DisplayName"), 0, True)
                        Else
                            cLastName = xNullFunctions.sNull(drV("LastName1"), 0, True)
                        End If
                        cFirstName2 = xNullFunctions.sNull(drV("FirstName2"), 0, True)
                        cLastName2 = xNullFunctions.sNull(drV("LastName2"), 0, True)
                    End If
                    ' Mailing fields are preferred. All six are replaced by the physical address
                    ' only when both mailing street lines are blank, even if a mailing city, state
                    ' or zip is filled in.
                    pmAddr = xNullFunctions.sNull(drV("MailingAddress"), 0, True)
                    pmAddr2 = xNullFunctions.sNull(drV("MailingAddress2"), 0, True)
                    pmCity = xNullFunctions.sNull(drV("MailingCity"), 0, True)
                    pmState = xNullFunctions.sNull(drV("MailingState"), 0, True)
                    pmZip = xNullFunctions.sNull(drV("MailingZip"), 0, True)
                    pmCountry = xNullFunctions.sNull(drV("MailingCountry"), 0, True)
                    If pmAddr = "" And pmAddr2 = "" Then
                        pmAddr = xNullFunctions.sNull(drV("Address1"), 0, True)
                        pmAddr2 = xNullFunctions.sNull(drV("Address2"), 0, True)
                        pmCity = xNullFunctions.sNull(drV("City"), 0, True)
                        pmState = xNullFunctions.sNull(drV("State"), 0, True)
                        pmZip = xNullFunctions.sNull(drV("ZipCode"), 0, True)
                        pmCountry = xNullFunctions.sNull(drV("Country"), 0, True)
                        ' The unit number is appended to the first street line with " # " between
                        ' them; for example, Address1 "12 Oak St" and UnitNumber "4B" give "12 Oak
                        ' St # 4B". The mailing branch does the same with MailingUnitNumber.
                        If xNullFunctions.sNull(drV("UnitNumber"), 0, True) <> "" Then
                            pmAddr = pmAddr & " # " & xNullFunctions.sNull(drV("UnitNumber"), 0, True)
                        End If
                    ElseIf xNullFunctions.sNull(drV("MailingUnitNumber"), 0, True) <> "" Then
                        pmAddr = pmAddr & " # " & xNullFunctions.sNull(drV("MailingUnitNumber"), 0, True)
                    End If
                    bStopFlag = False
                    ' The Hold value decides whether every account key produced for this client is
                    ' also written to the stop file.
                    bStopFlag = CBool(xNullFunctions.bNull(drV("Hold"), 0, True))
                    ' Zero and negative balances are written as "0", and positive ones use
                    ' Decimal.ToString under the current culture, so 125.50 gives "125.50" and -40
                    ' gives "0". The same balance text goes on every record of the client,
                    ' including each transaction-account record.
                    dAmount = CDec(xNullFunctions.decNull(drV("Balance"), 0, True, Nothing))
                    If dAmount <= 0 Then
                        sBalance = "0"
                    Else
                        sBalance = dAmount.ToString()
                    End If

                    If bIncludeCurrent Then
                        poLockboxNumber = ""
                        ' Current-account records need both a non-empty AccountNumber and a true
                        ' AccountNumbersRun; when either is missing, the transaction-account
                        ' records nested in this block are skipped too. The key joins the trimmed
                        ' LockBoxID with the account number, so " 123 " and "4567" give "1234567".
                        If xNullFunctions.sNull(drV("AccountNumber"), 0, True) <> "" And xNullFunctions.bNull(drV("AccountNumbersRun"), 0, True) Then
                            poLockboxNumber = xNullFunctions.sNull(drV("LockBoxID"), 0, True).Trim() & xNullFunctions.sNull(drV("AccountNumber"), 0, True)
                            ' Record layout shared by every record below: the literal A, then the
                            ' key at width 14, first name at 20, an empty field, last name at 20,
                            ' two street lines at 30 each, city at 20, state at 2, zip at 10,
                            ' country at 20 and a blank field at 20. Each of these text fields
                            ' goes through PadRight and then dblQNull. They are followed by the
                            ' balance, which does not go through dblQNull, and two empty dblQNull
                            ' fields, all joined by single spaces.
                            sLine = xNullFunctions.dblQNull("A")
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(poLockboxNumber, 14, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(cFirstName, 20, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull("")
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(cLastName, 20, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(pmAddr, 30, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(pmAddr2, 30, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(pmCity, 20, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(pmState, 2, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(pmZip, 10, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(pmCountry, 20, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight("    ", 20, " "c))
                            sLine &= " "
                            sLine &= sBalance
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull("")
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull("")
                            ' ClearStringOfSpecialChars is applied to the finished line, so it
                            ' sees the separators and the dblQNull output as well as the field
                            ' values.
                            sW.WriteLine(ClearStringOfSpecialChars(sLine))
                            ' A second record with the same key, address and balance is written
                            ' for the co-holder only when both FirstName2 and LastName2 are
                            ' non-empty; one of them alone produces no record.
                            If cFirstName2 <> "" And cLastName2 <> "" Then
                                sLine = xNullFunctions.dblQNull("A")
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull(PadRight(poLockboxNumber, 14, " "c))
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull(PadRight(cFirstName2, 20, " "c))
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull("")
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull(PadRight(cLastName2, 20, " "c))
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull(PadRight(pmAddr, 30, " "c))
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull(PadRight(pmAddr2, 30, " "c))
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull(PadRight(pmCity, 20, " "c))
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull(PadRight(pmState, 2, " "c))
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull(PadRight(pmZip, 10, " "c))
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull(PadRight(pmCountry, 20, " "c))
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull(PadRight("    ", 20, " "c))
                                sLine &= " "
                                sLine &= sBalance
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull("")
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull("")
                                sW.WriteLine(ClearStringOfSpecialChars(sLine))
                            End If
                            ' A held client gets the bare key in the stop file, without PadRight,
                            ' dblQNull or ClearStringOfSpecialChars. It is written once per key,
                            ' however many holder records were written for that key.
                            If bStopFlag Then
                                sLine = poLockboxNumber
                                sWSTOP.WriteLine(sLine)
                                iCounter += 1
                            End If

                            ' Each transaction account of this client in the TA table yields its
                            ' own key and records, written after the client's plain
                            ' current-account records.
                            drArray = dsTransAccounts.Tables("TA").Select("ClientID = " & xNullFunctions.iNull(drV("ClientID"), 1, True))
                            For iX = 0 To drArray.Length - 1
                                drX = drArray(iX)
                                ' The lock code defaults to the client's LockBoxID. It is replaced
                                ' by the LockboxCode of PCGT rows set at group level for the same
                                ' client, group and transaction account, and when several rows
                                ' match, the last one returned by Select wins.
                                sLockCode = ""
                                sLockCode = xNullFunctions.sNull(drV("LockBoxID"), 0, True)
                                drArray2 = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & xNullFunctions.iNull(drV("ClientID"), 0, True) & " AND GroupID = " & xNullFunctions.iNull(drV("GroupID"), 0, True) & " AND TAcctID = " & xNullFunctions.iNull(drX("TAcctID"), 0, True))
                                For iY = 0 To drArray2.Length - 1
                                    sLockCode = xNullFunctions.sNull(drArray2(iY)("LockboxCode"), 0, True)
                                Next
                                ' The key is the trimmed lock code, then the account number, then
                                ' SystemTAcctID; for example, "123", "4567" and "02" give
                                ' "123456702". poLockboxNumber is overwritten here, so the
                                ' stop-file entry below uses this per-account key.
                                poLockboxNumber = sLockCode.Trim() & xNullFunctions.sNull(drV("AccountNumber"), 0, True) & xNullFunctions.sNull(drX("SystemTAcctID"), 0, True)
                                ' Same layout as the current-account record; only the key differs,
                                ' while name, address and balance are the client's.
                                sLine = xNullFunctions.dblQNull("A")
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull(PadRight(poLockboxNumber, 14, " "c))
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull(PadRight(cFirstName, 20, " "c))
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull("")
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull(PadRight(cLastName, 20, " "c))
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull(PadRight(pmAddr, 30, " "c))
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull(PadRight(pmAddr2, 30, " "c))
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull(PadRight(pmCity, 20, " "c))
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull(PadRight(pmState, 2, " "c))
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull(PadRight(pmZip, 10, " "c))
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull(PadRight(pmCountry, 20, " "c))
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull(PadRight("    ", 20, " "c))
                                sLine &= " "
                                sLine &= sBalance
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull("")
                                sLine &= " "
                                sLine &= xNullFunctions.dblQNull("")
                                sW.WriteLine(ClearStringOfSpecialChars(sLine))
                                If cFirstName2 <> "" And cLastName2 <> "" Then
                                    sLine = xNullFunctions.dblQNull("A")
                                    sLine &= " "
                                    sLine &= xNullFunctions.dblQNull(PadRight(poLockboxNumber, 14, " "c))
                                    sLine &= " "
                                    sLine &= xNullFunctions.dblQNull(PadRight(cFirstName2, 20, " "c))
                                    sLine &= " "
                                    sLine &= xNullFunctions.dblQNull("")
                                    sLine &= " "
                                    sLine &= xNullFunctions.dblQNull(PadRight(cLastName2, 20, " "c))
                                    sLine &= " "
                                    sLine &= xNullFunctions.dblQNull(PadRight(pmAddr, 30, " "c))
                                    sLine &= " "
                                    sLine &= xNullFunctions.dblQNull(PadRight(pmAddr2, 30, " "c))
                                    sLine &= " "
                                    sLine &= xNullFunctions.dblQNull(PadRight(pmCity, 20, " "c))
                                    sLine &= " "
                                    sLine &= xNullFunctions.dblQNull(PadRight(pmState, 2, " "c))
                                    sLine &= " "
                                    sLine &= xNullFunctions.dblQNull(PadRight(pmZip, 10, " "c))
                                    sLine &= " "
                                    sLine &= xNullFunctions.dblQNull(PadRight(pmCountry, 20, " "c))
                                    sLine &= " "
                                    sLine &= xNullFunctions.dblQNull(PadRight("    ", 20, " "c))
                                    sLine &= " "
                                    sLine &= sBalance
                                    sLine &= " "
                                    sLine &= xNullFunctions.dblQNull("")
                                    sLine &= " "
                                    sLine &= xNullFunctions.dblQNull("")
                                    sW.WriteLine(ClearStringOfSpecialChars(sLine))
                                End If
                                ' Each transaction account of a held client adds its own stop-file
                                ' line and its own counter step.
                                If bStopFlag Then
                                    sLine = poLockboxNumber
                                    sWSTOP.WriteLine(sLine)
                                    iCounter += 1
                                End If
                            Next
                        End If
                    End If

                    ' Prior-account records depend only on bIncludePrior and a non-empty
                    ' PriorAccountNumber, not on AccountNumbersRun, and they are not expanded per
                    ' transaction account. The key is the trimmed LockBoxID followed by the prior
                    ' account number.
                    If bIncludePrior AndAlso xNullFunctions.sNull(drV("PriorAccountNumber"), 0, True) <> "" Then
                        poLockboxNumberP = ""
                        poLockboxNumberP = xNullFunctions.sNull(drV("LockBoxID"), 0, True).Trim() & xNullFunctions.sNull(drV("PriorAccountNumber"), 0, True)
                        sLine = xNullFunctions.dblQNull("A")
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull(PadRight(poLockboxNumberP, 14, " "c))
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull(PadRight(cFirstName, 20, " "c))
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull("")
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull(PadRight(cLastName, 20, " "c))
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull(PadRight(pmAddr, 30, " "c))
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull(PadRight(pmAddr2, 30, " "c))
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull(PadRight(pmCity, 20, " "c))
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull(PadRight(pmState, 2, " "c))
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull(PadRight(pmZip, 10, " "c))
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull(PadRight(pmCountry, 20, " "c))
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull(PadRight("    ", 20, " "c))
                        sLine &= " "
                        sLine &= sBalance
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull("")
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull("")
                        sW.WriteLine(ClearStringOfSpecialChars(sLine))
                        ' Same co-holder rule as for the current-account records: both second
                        ' names must be non-empty.
                        If cFirstName2 <> "" And cLastName2 <> "" Then
                            sLine = xNullFunctions.dblQNull("A")
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(poLockboxNumberP, 14, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(cFirstName2, 20, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull("")
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(cLastName2, 20, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(pmAddr, 30, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(pmAddr2, 30, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(pmCity, 20, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(pmState, 2, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(pmZip, 10, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(pmCountry, 20, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight("    ", 20, " "c))
                            sLine &= " "
                            sLine &= sBalance
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull("")
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull("")
                            sW.WriteLine(ClearStringOfSpecialChars(sLine))
                        End If
                        ' A held client adds the prior key to the stop file as well, so one client
                        ' can appear there several times under different keys.
                        If bStopFlag Then
                            sLine = poLockboxNumberP
                            sWSTOP.WriteLine(sLine)
                            iCounter += 1
                        End If
                    End If

                    ' Mirrors the prior-account block with AccountNumber2: it is gated only by
                    ' bIncludeAccount2 and a non-empty value, has no transaction-account
                    ' expansion, and its records come last for each client.
                    If bIncludeAccount2 AndAlso xNullFunctions.sNull(drV("AccountNumber2"), 0, True) <> "" Then
                        poLockboxNumberA2 = ""
                        poLockboxNumberA2 = xNullFunctions.sNull(drV("LockBoxID"), 0, True).Trim() & xNullFunctions.sNull(drV("AccountNumber2"), 0, True)
                        sLine = xNullFunctions.dblQNull("A")
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull(PadRight(poLockboxNumberA2, 14, " "c))
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull(PadRight(cFirstName, 20, " "c))
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull("")
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull(PadRight(cLastName, 20, " "c))
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull(PadRight(pmAddr, 30, " "c))
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull(PadRight(pmAddr2, 30, " "c))
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull(PadRight(pmCity, 20, " "c))
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull(PadRight(pmState, 2, " "c))
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull(PadRight(pmZip, 10, " "c))
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull(PadRight(pmCountry, 20, " "c))
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull(PadRight("    ", 20, " "c))
                        sLine &= " "
                        sLine &= sBalance
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull("")
                        sLine &= " "
                        sLine &= xNullFunctions.dblQNull("")
                        sW.WriteLine(ClearStringOfSpecialChars(sLine))
                        If cFirstName2 <> "" And cLastName2 <> "" Then
                            sLine = xNullFunctions.dblQNull("A")
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(poLockboxNumberA2, 14, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(cFirstName2, 20, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull("")
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(cLastName2, 20, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(pmAddr, 30, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(pmAddr2, 30, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(pmCity, 20, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(pmState, 2, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(pmZip, 10, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight(pmCountry, 20, " "c))
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull(PadRight("    ", 20, " "c))
                            sLine &= " "
                            sLine &= sBalance
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull("")
                            sLine &= " "
                            sLine &= xNullFunctions.dblQNull("")
                            sW.WriteLine(ClearStringOfSpecialChars(sLine))
                        End If
                        If bStopFlag Then
                            sLine = poLockboxNumberA2
                            sWSTOP.WriteLine(sLine)
                            iCounter += 1
                        End If
                    End If
                Next

                ' The writers are flushed and closed inside the inner Try, so a failure while
                ' writing out buffered data is caught and reported as False. The main file is
                ' finished before the stop file.
                sW.Flush()
                OutputFile.Flush()
                sW.Close()
                OutputFile.Close()
                sW.Dispose()
                OutputFile.Dispose()

                sWSTOP.Flush()
                STOPOutputFile.Flush()
                sWSTOP.Close()
                STOPOutputFile.Close()
                sWSTOP.Dispose()
                STOPOutputFile.Dispose()

                If iCounter = 0 Then
                    STOPFileoutputPath = ""
                End If

                ' True is set only after both files have closed without error.
                returnVal = True

            Catch ex As Exception
                ' Any exception inside the inner Try, including file-open errors and missing
                ' columns, is reported through erMsg and a False result instead of propagating to
                ' the caller.
                erMsg = ex.Message
                returnVal = False
            Finally
                ' DisposeQuietly runs on every path, which covers the early return after a failed
                ' lookup and exceptions raised before the explicit closes; on success it receives
                ' streams that are already closed.
                DisposeQuietly(sW)
                DisposeQuietly(OutputFile)
                DisposeQuietly(sWSTOP)
                DisposeQuietly(STOPOutputFile)

            End Try

            Return returnVal

        Catch ex As Exception
            ' Only exceptions that escape the inner handling reach this point; they are logged as
            ' faults and rethrown with Throw, which keeps the original stack.
            MethodTimeLogger.Fault(currentMethod, ex)
            Throw
        Finally
            ' The stopwatch is stopped and the elapsed time logged on every exit, whether by
            ' return or by rethrow.
            methodTimer.Stop()
            MethodTimeLogger.Log(currentMethod, methodTimer.ElapsedMilliseconds, "AR.Create Validation File")
        End Try

    End Function
End Class
