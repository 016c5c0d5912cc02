' Writes two comma-separated lockbox files for a bank from client validation data. The main file
' lists each account with its holder name and address. The STOP file lists only the account keys
' of clients on hold. The function reads the bank's management company code and the management
' company name, writes matching header lines to both files, then walks the Clients rows and builds
' each account key from transaction-account and group lockbox data before writing detail lines.
' Each file ends with a "T," trailer carrying its running count, and timing is logged on every
' exit.
Imports System.IO
Imports System.Reflection
Imports CaliberData.Data
Imports AlmeVo.xNullFunctions
Imports LoggingService

Partial Public Class LockboxValidationFile


    ''' <summary>
    ''' Returns True once both files are written and closed. dsValidations must hold "Clients" and
    ''' "PCGT" tables, and dsTransAccounts must hold a "TA" table; mBankID comes from elsewhere in
    ''' the class.
    ''' </summary>
    Private Function OutputLockboxFileUSBankStyleOH(outputPath As String, STOPFileoutputPath As String, ByRef dsValidations As DataSet, ByRef dsTransAccounts As DataSet, bRemoveTAcctExtension As Boolean, bIncludePrior As Boolean, bIncludeCurrent As Boolean, bIncludeAccount2 As Boolean, cnString As String, wsURLStr As String, cnType As AlmeVo.Enums.ConnectionTypes, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AR.Create Validation File", New Object() {outputPath, STOPFileoutputPath, dsValidations, dsTransAccounts, bRemoveTAcctExtension, bIncludePrior, bIncludeCurrent, bIncludeAccount2, cnString, wsURLStr, cnType, erMsg}, False)
        ' Started before the outer Try so that Finally can report the elapsed time for every exit
        ' path, including the early Return False lines.
        Dim stwLog As Stopwatch = Stopwatch.StartNew
        Try
            Dim cData As CaliberData.Data = Nothing
            Dim fs As FileStream = Nothing
            Dim sw As StreamWriter
            Dim fsStop As FileStream = Nothing
            Dim swStop As StreamWriter
            Dim sCommand As String
            Dim stBankCode As String = ""
            Try
                cData = New CaliberData.Data(cnString, wsURLStr, cnType)
                Dim sDate As String

                ' The bank lookup runs before any file is created, so a failed query returns False
                ' without leaving output files behind; the result becomes the second header field.
                sCommand = "SELECT MgmtCoID FROM Banks WHERE BankID = " & iNull(mBankID, 1)
                If Not cData.SelectScalarString(sCommand, stBankCode, erMsg) Then Return False
                ' The query has no filter; commas are stripped from the name later so that it
                ' cannot split the header into extra fields.
                sCommand = "SELECT Name FROM MgmtCoSettings"
                Dim stMgmtName As String = ""
                If Not cData.SelectScalarString(sCommand, stMgmtName, erMsg) Then Return False

                Dim counter As Integer = 1

                ' Numbered progress markers show in the log how far setup got before a failure.
                AddLog("LB Func " & counter.ToString)
                counter += 1
                ' FileMode.Create overwrites any existing file at either path.
                fs = New FileStream(outputPath, FileMode.Create, FileAccess.ReadWrite)
                sw = New StreamWriter(fs)
                AddLog("LB Func " & counter.ToString)
                counter += 1
                fsStop = New FileStream(STOPFileoutputPath, FileMode.Create, FileAccess.ReadWrite)
                swStop = New StreamWriter(fsStop)
                AddLog("LB Func " & counter.ToString)
                counter += 1
                ' Both counts start at 1 rather than 0, so a main file with three detail lines
                ' ends with "T,4".
                Dim totalCustCount As Integer = 1
                Dim totalCustCountStop As Integer = 1
                ' The hour uses the "HH" format, a 24-hour clock, so 2:05 PM gives hour 14; both
                ' headers share these values and carry the same time stamp.
                Dim sHourNow As String = Ensure2Digits(CInt(Now.ToString("HH"))).ToString
                Dim sMinuteNow As String = Ensure2Digits(Now.Minute).ToString
                AddLog("LB Func " & counter.ToString)
                counter += 1
                ' Header fields are the bank's MgmtCoID, the company name without commas, the date
                ' as month, day and four-digit year, the time as hour:minute, and a final field
                ' that is "6" here and "1" in the STOP header.
                sw.WriteLine(dblQNull("H," & stBankCode & "," & stMgmtName.Replace(",", "") & "," & Ensure2Digits(Date.Today.Month) & Ensure2Digits(Date.Today.Day) & Date.Today.Year & "," & sHourNow & ":" & sMinuteNow & "," & "6"))

                swStop.WriteLine(dblQNull("H," & stBankCode & "," & stMgmtName.Replace(",", "") & "," & Ensure2Digits(Date.Today.Month) & Ensure2Digits(Date.Today.Day) & Date.Today.Year & "," & sHourNow & ":" & sMinuteNow & "," & "1"))
                AddLog("LB Func " & counter.ToString)
                counter += 1
                ' A column caption line follows the header in the main file; the STOP file gets
                ' the single caption "CustNumber".
                sw.WriteLine("Association Code and Account Number, Name, Address, City, State, Zip")
                AddLog("LB Func " & counter.ToString)
                counter += 1
                swStop.WriteLine("CustNumber")
                AddLog("LB Func " & counter.ToString)
                counter += 1

                ' Each client can produce zero to four main lines (holder and optional second
                ' holder, for current and prior accounts); when on hold, it produces the same
                ' number of STOP lines.
                For Each dr As DataRow In dsValidations.Tables("Clients").Rows
                    AddLog("ClientID " & iNull(dr("ClientID"), 0).ToString)
                    counter += 1
                    Dim balance As Decimal = 0
                    Dim sDate2 As String = ""
                    Dim firstName As String = ""
                    Dim firstname2 As String = ""
                    Dim lastName2 As String = ""
                    Dim entity As String = ""
                    Dim combName As String = ""
                    Dim combName2 As String = ""

                    ' A non-empty Entity is used alone, and no second-holder line is then
                    ' possible. Otherwise the name is FirstName1 plus LastName1, with DisplayName
                    ' standing in for an empty LastName1. Example: "Ann" and "Lee" give "Ann Lee".
                    If sNull(dr("Entity"), 0) <> "" Then
                        entity = sNull(dr("Entity"), 0)
                    Else
                        firstName = sNull(dr("FirstName1"), 0)
                        If sNull(dr("LastName1"), 0) = "" Then
                            entity = sNull(dr("DisplayName"), 0)
                        Else
                            entity = sNull(dr("LastName1"), 0)
                        End If
                        firstname2 = sNull(dr("FirstName2"), 0)
                        lastName2 = sNull(dr("LastName2"), 0)
                    End If
                    ' IIf adds the separating space only when a first name exists, so an entity
                    ' name has no leading space.
                    combName = firstName & IIf(firstName = "", "", " ") & entity
                    If sNull(dr("Entity"), 0) = "" Then
                        combName2 = firstname2 & IIf(firstname2 = "", "", " ") & lastName2
                    End If
                    Dim a1Address As String = sNull(dr("MailingAddress"), 0)
                    Dim a1Address2 As String = sNull(dr("MailingAddress2"), 0)
                    Dim city As String = sNull(dr("MailingCity"), 0)
                    Dim state As String = sNull(dr("MailingState"), 0)
                    Dim zip As String = sNull(dr("MailingZip"), 0)
                    Dim cntry As String = sNull(dr("MailingCountry"), 0)
                    ' The mailing address is used unless both mailing lines are empty. In that
                    ' case the physical address, city, state, zip and country all replace the
                    ' mailing values, even if a mailing city was filled in.
                    If a1Address = "" And a1Address2 = "" Then
                        a1Address = sNull(dr("Address1"), 0)
                        a1Address2 = sNull(dr("Address2"), 0)
                        city = sNull(dr("City"), 0)
                        state = sNull(dr("State"), 0)
                        zip = sNull(dr("ZipCode"), 0)
                        cntry = sNull(dr("Country"), 0)
                        If sNull(dr("UnitNumber"), 0) <> "" Then
                            a1Address = a1Address & " # " & sNull(dr("UnitNumber"), 0)
                        End If
                    Else
                        If sNull(dr("MailingUnitNumber"), 0) <> "" Then
                            a1Address = a1Address & " # " & sNull(dr("MailingUnitNumber"), 0)
                        End If
                    End If

                    a1Address = a1Address & IIf(a1Address2 = "", "", " " & a1Address2)

                    Dim hold As Boolean = False
                    ' Hold decides whether every account key written for this client is also
                    ' written to the STOP file.
                    hold = CBool(bNull(dr("Hold"), 0))

                    balance = CDec(decNull(dr("Balance"), 0, True, Nothing))
                    If balance > 0 Then
                        balance.ToString()
                    End If
                    'Account Number logic
                    If bIncludeCurrent Then

                        Dim baseAcct As String = ""
                        ' Current accounts need both a non-empty AccountNumber and
                        ' AccountNumbersRun set; otherwise no current line is written for this
                        ' client.
                        If sNull(dr("AccountNumber"), 0) <> "" And bNull(dr("AccountNumbersRun"), 0) Then
                            ' Only the first matching TA row is used, because the loop ends with
                            ' Exit For after one pass.
                            Dim tRows() As DataRow = dsTransAccounts.Tables("TA").Select("ClientID = " & iNull(dr("ClientID"), 1))
                            Dim BRcount As Integer
                            For BRcount = 0 To tRows.Length - 1
                                Dim drTA As DataRow = tRows(BRcount)
                                Dim stbankrouting As String = ""
                                ' The routing prefix defaults to the client's LockBoxID. Any PCGT
                                ' row set at group level for the same client, group and
                                ' transaction account replaces it, and with several matches the
                                ' last one wins.
                                stbankrouting = sNull(dr("LockBoxID"), 0)
                                Dim pcgtRows() As DataRow = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & iNull(dr("ClientID"), 0) & " AND GroupID = " & iNull(dr("GroupID"), 0) & " AND TAcctID = " & iNull(drTA("TAcctID"), 0))
                                Dim iRowCounter As Integer
                                For iRowCounter = 0 To pcgtRows.Length - 1
                                    stbankrouting = sNull(pcgtRows(iRowCounter)("LockboxCode"), 0) 'LockboxCode is an internal 5 digit code
                                Next

                                ' The key is the prefix, a space, then the account number and
                                ' SystemTAcctID run together. Example: prefix "12345", account
                                ' "1001" and SystemTAcctID "07" give "12345 100107".
                                baseAcct = stbankrouting.Trim() & " " & sNull(dr("AccountNumber"), 0) & sNull(drTA("SystemTAcctID"), 0)

                                sDate = baseAcct & ","

                                sDate = sDate & combName & ","
                                sDate = sDate & a1Address & ","
                                sDate = sDate & city & ","
                                sDate = sDate & state & ","
                                sDate = sDate & zip
                                ' The detail fields are key, name, address, city, state and zip;
                                ' ClearStringOfSpecialChars is applied to the whole line before it
                                ' is written.
                                sw.WriteLine(ClearStringOfSpecialChars(sDate))

                                ' sDate is reset after every write because later lines append to
                                ' it rather than assign it; a leftover value would prefix the next
                                ' line.
                                sDate = ""
                                totalCustCount = totalCustCount + 1
                                If hold Then
                                    sDate2 = baseAcct

                                    swStop.WriteLine(baseAcct)
                                    sDate2 = ""

                                    totalCustCountStop = totalCustCountStop + 1
                                End If

                                ' The second-holder line needs both FirstName2 and LastName2,
                                ' which are read only when Entity is empty; it repeats the key and
                                ' address with the second name.
                                If firstname2 <> "" And lastName2 <> "" Then
                                    sDate = sDate & baseAcct & ","

                                    sDate = sDate & combName2 & ","
                                    sDate = sDate & a1Address & ","
                                    sDate = sDate & city & ","
                                    sDate = sDate & state & ","
                                    sDate = sDate & zip
                                    sw.WriteLine(ClearStringOfSpecialChars(sDate))
                                    sDate = ""
                                    totalCustCount = totalCustCount + 1
                                    If hold Then
                                        sDate2 = baseAcct

                                        swStop.WriteLine(baseAcct)
                                        sDate2 = ""

                                        totalCustCountStop = totalCustCountStop + 1
                                    End If
                                End If


                                Exit For
                            Next
                        End If
                    End If
                    ' Prior accounts are handled independently of the current flag and never
                    ' consult PCGT. Their key is LockBoxID, a space, then PriorAccountNumber, with
                    ' no transaction-account suffix.
                    If bIncludePrior Then
                        'account number logic
                        If sNull(dr("PriorAccountNumber"), 0) <> "" Then
                            Dim baseAcct As String = ""
                            baseAcct = sNull(dr("LockBoxID"), 0).Trim() & " " & sNull(dr("PriorAccountNumber"), 0)
                            ' This appends to sDate and relies on it being empty here. That holds
                            ' after each reset, and & treats a never-assigned Nothing as empty
                            ' when bIncludeCurrent is off.
                            sDate = sDate & baseAcct & ","

                            sDate = sDate & combName & ","
                            sDate = sDate & a1Address & ","
                            sDate = sDate & city & ","
                            sDate = sDate & state & ","
                            sDate = sDate & zip
                            sw.WriteLine(ClearStringOfSpecialChars(sDate))
                            sDate = ""
                            totalCustCount = totalCustCount + 1
                            If hold Then
                                sDate2 = baseAcct

                                swStop.WriteLine(baseAcct)
                                totalCustCountStop = totalCustCountStop + 1
                                sDate2 = ""
                            End If

                            If firstname2 <> "" And lastName2 <> "" Then
                                sDate = sDate & baseAcct & ","

                                sDate = sDate & combName2 & ","
                                sDate = sDate & a1Address & ","
                                sDate = sDate & city & ","
                                sDate = sDate & state & ","
                                sDate = sDate & zip
                                sw.WriteLine(ClearStringOfSpecialChars(sDate))
                                sDate = ""
                                totalCustCount = totalCustCount + 1
                                If hold Then
                                    sDate2 = baseAcct

                                    swStop.WriteLine(baseAcct)
                                    sDate2 = ""
                                    totalCustCountStop = totalCustCountStop + 1
                                End If
                            End If

                        End If
                    End If


                Next

                ' Both trailers must be written before the writers are flushed and closed below.
                sw.WriteLine("T," & totalCustCount)
                swStop.WriteLine("T," & totalCustCountStop)

                ' Each writer is flushed before its stream so that buffered text reaches the file;
                ' the main pair is closed first, then the STOP pair.
                sw.Flush()
                fs.Flush()
                sw.Close()
                fs.Close()
                sw.Dispose()
                fs.Dispose()

                swStop.Flush()
                fsStop.Flush()
                swStop.Close()
                fsStop.Close()
                swStop.Dispose()
                fsStop.Dispose()
                If totalCustCountStop = 0 Then STOPFileoutputPath = ""
            Catch ex As Exception
                ' Any failure while writing becomes False with the exception message. Both streams
                ' are disposed so the files are not left open, though partial output may remain on
                ' disk.
                erMsg = ex.Message
                If fs IsNot Nothing Then fs.Dispose()
                If fsStop IsNot Nothing Then fsStop.Dispose()
                Return False
            Finally

            End Try
            Return True

        Catch ex As Exception
            ' Reached only by exceptions that escape the inner handler; the fault is logged and
            ' the exception is rethrown unchanged.
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            ' Runs on every exit, including Return False and Return True, and records the elapsed
            ' time under the same label passed to Enter.
            stwLog.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stwLog.ElapsedMilliseconds, "AR.Create Validation File")
        End Try
    End Function

End Class
