' Builds a fixed-width lockbox validation file and a separate stop list from client and
' transaction-account rows already loaded into datasets. It first reads the management company
' name through a database connection and writes a header record. Then, for each qualifying client
' and each of its transaction accounts, it either writes a detail record to the validation file
' or, when the client is on hold, writes only the account number to the stop file. A trailer
' record carries the count of detail lines written. Errors while building the files come back as
' False with the message in erMsg, and the call's elapsed time is logged whatever the outcome.
Imports System.Data.SqlClient
Imports CaliberData.Data
Imports Alerts.Alerting
Imports CommonClasses.Common
Imports System.Reflection
Imports SharedObjects.Common
Imports LoggingService
Imports AlmeVo

Partial Public Class LockboxValidationFile

    ''' <summary>
    ''' Returns True once both files are written and closed, and False with erMsg filled when a
    ''' lookup fails or building the files throws.
    ''' </summary>
    Private Function OutputLockboxFileUSBankRevised(ByVal outputPath As String, _
                                     ByVal STOPFileoutputPath As String, _
                                     ByRef dsValidations As DataSet, _
                                     ByRef dsTransAccounts As DataSet, _
                                     ByVal bRemoveTAcctExtension As Boolean, _
                                     ByVal bIncludePrior As Boolean, _
                                     ByVal bIncludeCurrent As Boolean, _
                                     ByVal bIncludeAccount2 As Boolean, _
                                     ByVal cnString As String, _
                                     ByVal wsURLStr As String, _
                                     ByVal cnType As AlmeVo.Enums.ConnectionTypes, _
                                     ByRef erMsg As String) As Boolean
        Dim currentMethod As MethodBase = MethodBase.GetCurrentMethod()
        ' The connection string is passed to the logger as a placeholder so it is not written to
        ' the log.
        MethodTimeLogger.Enter(currentMethod, "AR.Create Validation File", New Object() {outputPath, STOPFileoutputPath, dsValidations, dsTransAccounts, bRemoveTAcctExtension,
                                     bIncludePrior, bIncludeCurrent, bIncludeAccount2, "[hidden]", wsURLStr, cnType, erMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        ' The outer Try only logs faults and timing; the inner Try below turns its own exceptions
        ' into a False result instead.
        Try
            Dim tmpCn As CaliberData.Data = Nothing
            Dim oFileStreamVLF As IO.FileStream = Nothing
            Dim oStreamWriterVLF As IO.StreamWriter = Nothing
            Dim oFileStreamSTOP As IO.FileStream = Nothing
            Dim oStreamWriterSTOP As IO.StreamWriter = Nothing

            Try
                'setup connection
                '_____________________
                tmpCn = New CaliberData.Data(cnString, wsURLStr, cnType)

                'setup files
                '__________________________
                oFileStreamVLF = New IO.FileStream(outputPath, IO.FileMode.Create, IO.FileAccess.ReadWrite)
                oStreamWriterVLF = New IO.StreamWriter(oFileStreamVLF)
                ' FileMode.Create truncates any existing file, so both files are replaced on every
                ' run, and the stop file is created even when no client is on hold.
                oFileStreamSTOP = New IO.FileStream(STOPFileoutputPath, IO.FileMode.Create, IO.FileAccess.ReadWrite)
                oStreamWriterSTOP = New IO.StreamWriter(oFileStreamSTOP)

                'setup variables
                '__________________
                Dim sSQL As String = ""
                Dim str As String = ""
                Dim iSupplier As String = ""
                Dim iFinancialInstitution As String = ""
                Dim iConcentrationAccount As String = ""
                Dim iFormat As String = ""
                Dim mgmtCoName As String = ""
                Dim mgmtCoID As String = ""
                Dim iDepositAccount As String = ""
                Dim dtLastBankingDate As String = ""

                ' mBankID is concatenated straight into the SQL text.
                sSQL = "SELECT MgmtCoID FROM Banks WHERE BankID = " & xNullFunctions.iNull(mBankID, 1, True)
                ' Returning here leaves both output files created but empty, because the header
                ' has not been written yet; the inner Finally still disposes the streams.
                If Not tmpCn.SelectScalarString(sSQL, mgmtCoID, erMsg) Then
                    Return False
                End If

                mgmtCoName = ""

                sSQL = "SELECT Name FROM MgmtCoSettings"
                If Not tmpCn.SelectScalarString(sSQL, mgmtCoName, erMsg) Then
                    Return False
                End If

                Dim iRecordCount As Integer = 0


                'start building the file
                '__________________________
                oStreamWriterVLF.WriteLine("H" & PadRight(mgmtCoName, 20, " "c) & PadRight("", 179, " "c))
                ' cntr counts detail lines in the validation file and feeds the trailer;
                ' iRecordCount counts stop-file lines.
                Dim cntr As Integer = 0
                For Each oClient As DataRow In dsValidations.Tables("Clients").Rows
                    Dim currentBalance As Decimal = 0
                    Dim currentBalanceString As String = ""
                    Dim acctNum As String = ""
                    Dim newacctNum As String = ""

                    Dim sFirstName, sLastName As String
                    sFirstName = ""
                    sLastName = ""
                    Dim sAddress, sAddress2, sCity, sState, sZipCode As String
                    sAddress = ""
                    sAddress2 = ""
                    sCity = ""
                    sState = ""
                    sZipCode = ""

                    ' An entity name goes into the last-name field and leaves the first name
                    ' blank; a person uses LastName1 and falls back to DisplayName when LastName1
                    ' is empty.
                    If xNullFunctions.sNull(oClient("Entity"), 0, True) <> "" Then
                        sLastName = xNullFunctions.sNull(oClient("Entity"), 0, True)
                    Else
                        sFirstName = xNullFunctions.sNull(oClient("FirstName1"), 0, True)
                        If xNullFunctions.sNull(oClient("LastName1"), 0, True) = "" Then
                            sLastName = xNullFunctions.sNull(oClient("DisplayName"), 0, True)
                        Else
                            sLastName = xNullFunctions.sNull(oClient("LastName1"), 0, True)
                        End If

                        Dim secondFirstName As String = xNullFunctions.sNull(oClient("FirstName2"), 0, True)
                        Dim secondLastName As String = xNullFunctions.sNull(oClient("LastName2"), 0, True)
                    End If

                    sAddress = xNullFunctions.sNull(oClient("MailingAddress"), 0, True)
                    sAddress2 = xNullFunctions.sNull(oClient("MailingAddress2"), 0, True)
                    sCity = xNullFunctions.sNull(oClient("MailingCity"), 0, True)
                    sState = xNullFunctions.sNull(oClient("MailingState"), 0, True)
                    sZipCode = xNullFunctions.sNull(oClient("MailingZip"), 0, True)
                    Dim sCountry As String = xNullFunctions.sNull(oClient("MailingCountry"), 0, True)
                    ' The mailing address is used unless both mailing lines are empty; in that
                    ' case the whole physical address, country included, replaces it.
                    If sAddress = "" And sAddress2 = "" Then
                        sAddress = xNullFunctions.sNull(oClient("Address1"), 0, True)
                        sAddress2 = xNullFunctions.sNull(oClient("Address2"), 0, True)
                        sCity = xNullFunctions.sNull(oClient("City"), 0, True)
                        sState = xNullFunctions.sNull(oClient("State"), 0, True)
                        sZipCode = xNullFunctions.sNull(oClient("ZipCode"), 0, True)
                        sCountry = xNullFunctions.sNull(oClient("Country"), 0, True)

                        If xNullFunctions.sNull(oClient("UnitNumber"), 0, True) <> "" Then
                            ' The unit is appended to the first address line, so "12 Main St" with
                            ' unit "4" becomes "12 Main St # 4".
                            sAddress &= " # " & xNullFunctions.sNull(oClient("UnitNumber"), 0, True)
                        End If
                    Else
                        If xNullFunctions.sNull(oClient("MailingUnitNumber"), 0, True) <> "" Then
                            sAddress &= " # " & xNullFunctions.sNull(oClient("MailingUnitNumber"), 0, True)
                        End If
                    End If

                    Dim bHold As Boolean = False
                    bHold = xNullFunctions.bNull(oClient("Hold"), 0, True)

                    'get balance
                    currentBalance = xNullFunctions.decNull(oClient("Balance"), 0, True, Nothing)
                    ' Zero or negative balances are written as "0"; a positive balance keeps its
                    ' decimal text until the point is stripped when the record is built.
                    If currentBalance <= 0 Then
                        currentBalanceString = "0"
                    Else
                        currentBalanceString = currentBalance.ToString
                    End If

                    Dim bTAFound As Boolean
                    Dim dsTAcct As DataTable
                    ' Detail and stop lines are produced only when bIncludeCurrent is True;
                    ' otherwise the validation file holds just the header and a trailer count of
                    ' 0.
                    If bIncludeCurrent Then
                        Dim tmpSystemAcctNumber As String = ""
                        ' A client needs a non-blank AccountNumber and a true AccountNumbersRun
                        ' flag before any line is written for it.
                        If xNullFunctions.sNull(oClient("AccountNumber"), 0, True) <> "" And xNullFunctions.bNull(oClient("AccountNumbersRun"), 0, True) Then

                            ' One line is produced per matching row in the TA table, so a client
                            ' without transaction accounts gets no line.
                            Dim dtrTAcct() As DataRow = dsTransAccounts.Tables("TA").Select("ClientID = " & xNullFunctions.iNull(oClient("ClientID"), 1, True))
                            Dim dtrTAcctLoop As DataRow
                            For Each dtrTAcctLoop In dtrTAcct

                                'query PadCodes
                                Dim lockboxCode As String = ""
                                ' LockBoxID is the default code; any matching PCGT row with
                                ' SetAtGroup = 1 overrides it, and when several rows match, the
                                ' last one wins.
                                lockboxCode = xNullFunctions.sNull(oClient("LockBoxID"), 0, True)

                                Dim dtrPadCode() As DataRow = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & xNullFunctions.iNull(oClient("ClientID"), 0, True) & " AND GroupID = " & xNullFunctions.iNull(oClient("GroupID"), 0, True) & " AND TAcctID = " & xNullFunctions.iNull(dtrTAcctLoop("TAcctID"), 0, True))
                                Dim lngLoop2 As Integer
                                For lngLoop2 = 0 To dtrPadCode.Length - 1
                                    lockboxCode = xNullFunctions.sNull(dtrPadCode(lngLoop2)("LockboxCode"), 0, True)
                                Next lngLoop2

                                ' The account number joins the trimmed lockbox code, the client
                                ' account number and the system transaction-account ID, so "12",
                                ' "345" and "6" give "123456".
                                tmpSystemAcctNumber = lockboxCode.Trim & xNullFunctions.sNull(oClient("AccountNumber"), 0, True) & xNullFunctions.sNull(dtrTAcctLoop("SystemTAcctID"), 0, True)

                                Dim tmpPrior As String = ""
                                If bIncludePrior Then
                                    tmpPrior = xNullFunctions.sNull(oClient("PriorAccountNumber"), 0, True)
                                End If

                                ' Detail record widths are 1+20+20+20+30+20+2+9+10+10+10+20+20+8,
                                ' which matches the 200-character header and trailer.
                                str = "A"

                                str &= PadRight(tmpSystemAcctNumber, 20, " "c)
                                str &= PadRight(sFirstName, 20, " "c)
                                str &= PadRight(sLastName, 20, " "c)
                                str &= PadRight(sAddress, 30, " "c)
                                str &= PadRight(sCity, 20, " "c)
                                str &= PadRight(sState, 2, " "c)
                                str &= PadRight(sZipCode, 9, " "c)
                                str &= PadRight("0000000000", 10, " "c)
                                ' The balance is right-aligned in 10 columns with the decimal
                                ' point removed, so 125.50 becomes "12550".
                                str &= PadLeft(currentBalanceString.Replace(".", ""), 10)
                                str &= PadLeft("", 10)
                                str &= PadRight(xNullFunctions.sNull(oClient("ClientName"), 0, True), 20, " "c)
                                str &= PadRight(tmpPrior, 20, " "c)
                                str &= PadRight("", 8, " "c)

                                ' A held client never appears in the validation file, and the
                                ' trailer count excludes it.
                                If Not bHold Then
                                    ' Only validation lines pass through
                                    ' ClearStringOfSpecialChars; stop lines are written unchanged.
                                    oStreamWriterVLF.WriteLine(ClearStringOfSpecialChars(str))
                                    cntr += 1
                                End If

                                ' A held client writes one stop line per transaction account,
                                ' containing only the built account number.
                                If bHold Then
                                    'have to create a STOP file for clients that are ON HOLD
                                    str = tmpSystemAcctNumber

                                    oStreamWriterSTOP.WriteLine(str)
                                    iRecordCount += 1
                                End If
                            Next dtrTAcctLoop
                        End If
                    End If
                Next

                'add trailer record to the end of the file
                '________________________________________
                oStreamWriterVLF.WriteLine("T" & PadLeft(cntr.ToString, 20) & PadRight("", 179, " "c))
                ' Flushing before Close pushes buffered text into the file; the later Dispose
                ' calls and the ones in Finally act on streams that are already closed.
                oStreamWriterVLF.Flush()
                oFileStreamVLF.Flush()
                oStreamWriterVLF.Close()
                oFileStreamVLF.Close()
                oStreamWriterVLF.Dispose()
                oFileStreamVLF.Dispose()

                oStreamWriterSTOP.Flush()
                oFileStreamSTOP.Flush()
                oStreamWriterSTOP.Close()
                oFileStreamSTOP.Close()
                oStreamWriterSTOP.Dispose()
                oFileStreamSTOP.Dispose()

                If iRecordCount = 0 Then STOPFileoutputPath = ""

            Catch ex As Exception
                ' The exception text is handed back through erMsg, and whatever was written so far
                ' stays on disk.
                erMsg = ex.Message
                Return False
            Finally
                ' These run on success, on an early Return False and on an exception, so the file
                ' handles are released on every path.
                If oStreamWriterVLF IsNot Nothing Then oStreamWriterVLF.Dispose()
                If oFileStreamVLF IsNot Nothing Then oFileStreamVLF.Dispose()
                If oStreamWriterSTOP IsNot Nothing Then oStreamWriterSTOP.Dispose()
                If oFileStreamSTOP IsNot Nothing Then oFileStreamSTOP.Dispose()
            End Try

            Return True

        Catch ex As Exception
            ' The fault is logged and then rethrown with its original stack.
            MethodTimeLogger.Fault(currentMethod, ex)
            Throw
        Finally
            ' Elapsed time is logged whether the call returned True, returned False or threw.
            methodTimer.Stop()
            MethodTimeLogger.Log(currentMethod, methodTimer.ElapsedMilliseconds, "AR.Create Validation File")
        End Try

    End Function

End Class
