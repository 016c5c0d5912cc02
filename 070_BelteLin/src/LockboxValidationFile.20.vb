' Builds a comma-separated lockbox validation file and a companion stop-list file for one bank
' from two in-memory datasets. It first reads the bank's MgmtCoID for a header line. It then walks
' every row of the Clients table and, for each account holder of that client, writes one record
' per current transaction account (from the TA table), per AccountNumber2 variant and for the
' prior account number, as the flags allow. Records for clients flagged Hold are also written in
' compact form to the stop file. Failures inside the work are reported through erMsg and a False
' result, while timing and faults go to MethodTimeLogger.
Imports System.Data.SqlClient
Imports SharedObjects
Imports AlmeVo
Imports AlmeVo.Enums
Imports LoggingService

Partial Public Class LockboxValidationFile

    ''' <summary>
    ''' Both datasets are only read. dsValidations must hold Clients and PCGT tables, and
    ''' dsTransAccounts a TA table when current or AccountNumber2 records are built; otherwise the
    ''' lookups throw and the method returns False with the message in erMsg. bRemoveTAcctExtension
    ''' drops the hyphenated TAcctID suffix from current-account numbers and suppresses the
    ''' per-account AccountNumber2 records. bIncludeCurrent, bIncludeAccount2 and bIncludePrior each
    ''' gate one kind of record.
    ''' </summary>
    Private Function OutputLockboxFileFirstAssociationsBankStyle(ByVal outputPath As String, _
                                              ByVal STOPFileoutputPath As String, _
                                              ByRef dsValidations As DataSet, ByRef dsTransAccounts As DataSet, _
                                              ByVal bRemoveTAcctExtension As Boolean, ByVal bIncludePrior As Boolean, _
                                              ByVal bIncludeCurrent As Boolean, ByVal bIncludeAccount2 As Boolean, _
                                              ByVal cnString As String, ByVal wsURLStr As String, _
                                              ByVal cnType As ConnectionTypes, ByRef erMsg As String) As Boolean
        Dim currentMethod As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        ' Logs entry under the same category used by the final Log call, passing every argument
        ' value, including erMsg as it stood on entry.
        MethodTimeLogger.Enter(currentMethod, "AR.Create Validation File", New Object() {outputPath, STOPFileoutputPath, dsValidations, dsTransAccounts, bRemoveTAcctExtension, bIncludePrior, bIncludeCurrent, bIncludeAccount2, cnString, wsURLStr, cnType, erMsg}, False)
        ' The stopwatch spans the whole body so the Finally can report elapsed milliseconds
        ' whether the method returns True, returns False or throws.
        Dim methodStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' The four streams are declared outside the inner Try so its Finally can dispose
            ' whichever of them were opened before a failure.
            Dim fsValidationFile As System.IO.FileStream = Nothing
            Dim swValidationFile As System.IO.StreamWriter = Nothing

            Dim fsStopFile As System.IO.FileStream = Nothing
            Dim swStopFile As System.IO.StreamWriter = Nothing
            ' Both files are opened with FileMode.Create, so existing files at these paths are
            ' overwritten, and once created they stay on disk even if the method later returns
            ' False.
            Try
                ' Instantiate the Data object.
                Dim oData As New CaliberData.Data(cnString, wsURLStr, cnType)
                ' Counts lines written to the stop file across all clients and all passes; it is
                ' checked only after both files are closed.
                Dim iStopFileCount As Integer = 0

                ' Open the file that we will write to based on the name passed in above.
                fsValidationFile = New System.IO.FileStream(outputPath, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite)
                ' Create a StreamWriter that uses our file stream to write in text.
                swValidationFile = New System.IO.StreamWriter(fsValidationFile)

                ' Open the Stop list file that we will write to based on the name passed in above.
                fsStopFile = New System.IO.FileStream(STOPFileoutputPath, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite)
                ' Create a StreamWriter that uses our file stream to write in text.
                swStopFile = New System.IO.StreamWriter(fsStopFile)

                Dim strSQL As String = ""
                Dim retVal As String = ""


                ' Fetches the bank's MgmtCoID for the header line; the bank ID comes from the
                ' class field mBankID, passed through xNullFunctions.iNull before being appended
                ' to the SQL text.
                strSQL = "SELECT MgmtCoID FROM Banks WHERE BankID = " & xNullFunctions.iNull(mBankID, 1, True)
                ' A False result from SelectScalarString ends the run with False, leaving both
                ' output files created but with nothing written to them.
                If oData.SelectScalarString(strSQL, retVal, erMsg) = False Then
                    Return False
                End If

                ' Header line, written once before any client record: the MgmtCoID and today's
                ' date in the current culture's short date format, each passed through dblQNull
                ' and separated by a comma.
                swValidationFile.WriteLine(xNullFunctions.dblQNull(retVal) & "," & xNullFunctions.dblQNull(Date.Today.ToShortDateString()))

                'Step through the rows of the Clients table of the Validation Dataset. 
                For Each oclient As DataRow In dsValidations.Tables("Clients").Rows
                    ' These variables are reset for every client; s_lb, s_ta, s_bal and s_line are
                    ' reassigned for each record written.
                    Dim s_lb As String = ""
                    Dim s_ta As String = ""
                    Dim d_bal As Decimal = Nothing
                    Dim s_bal As String = ""
                    Dim s_line As String = ""
                    Dim firstName As String = ""
                    Dim lastName As String = ""
                    Dim firstName2 As String = ""
                    Dim lastName2 As String = ""

                    ' A non-empty Entity becomes the last name with no first name and no second
                    ' holder, so entity clients get a single pass of the loop below. Otherwise the
                    ' first holder's names are used, falling back to DisplayName when LastName1 is
                    ' empty, and the second holder's names are captured for a possible second
                    ' pass.
                    If xNullFunctions.sNull(oclient("Entity"), 0, True) <> "" Then
                        lastName = xNullFunctions.sNull(oclient("Entity"), 0, True)
                    Else
                        firstName = xNullFunctions.sNull(oclient("FirstName1"), 0, True)

                        If xNullFunctions.sNull(oclient("LastName1"), 0, True) = "" Then
                            lastName = xNullFunctions.sNull(oclient("DisplayName"), 0, True)
                        Else
                            lastName = xNullFunctions.sNull(oclient("LastName1"), 0, True)
                        End If

                        firstName2 = xNullFunctions.sNull(oclient("FirstName2"), 0, True)
                        lastName2 = xNullFunctions.sNull(oclient("LastName2"), 0, True)
                    End If

                    ' These two hold the names stamped into every record of the current pass; they
                    ' start as the primary holder and may be switched to the second holder at the
                    ' end of the pass.
                    Dim firstNameOfRowToSearchFor As String = firstName
                    Dim lastNameOfPrimaryAccountHolder As String = lastName

                    Dim DoSearchForOtherRows As Boolean = True

                    ' Each pass writes the same records (same accounts, balance and addresses),
                    ' differing only in the names. Trace: primary John Smith with second holder
                    ' Jane Smith gives two passes; a client with no second holder, or whose second
                    ' holder's names equal the primary's, gives one pass.
                    While DoSearchForOtherRows

                        ' Current accounts give one record per TA row of this client, found with a
                        ' DataTable.Select expression on ClientID.
                        If bIncludeCurrent Then
                            For Each drTA As DataRow In dsTransAccounts.Tables("TA").Select("ClientID = " & xNullFunctions.iNull(oclient("ClientID"), 1, True))
                                ' When AccountNumbersRun is set, the account is AccountNumber with
                                ' SystemTAcctID appended directly. Otherwise it is AccountNumber,
                                ' then a hyphen and the TAcctID as formatted by Ensure2Digits;
                                ' when bRemoveTAcctExtension is True, every TA row yields the
                                ' plain AccountNumber.
                                If xNullFunctions.bNull(oclient("AccountNumbersRun"), 0, True) Then
                                    s_ta = xNullFunctions.sNull(oclient("AccountNumber"), 0, True) & xNullFunctions.sNull(drTA("SystemTAcctID"), 0, True)
                                Else
                                    s_ta = xNullFunctions.sNull(oclient("AccountNumber"), 0, True) & IIf(bRemoveTAcctExtension, "", String.Concat("-", xNullFunctions.Ensure2Digits(CInt(xNullFunctions.iNull(drTA("TAcctID"), 0, True)))))
                                End If

                                ' The client's LockBoxID is the default lockbox; a matching PCGT
                                ' row overrides it.
                                s_lb = xNullFunctions.sNull(oclient("LockBoxID"), 0, True)
                                'Find the PCGT row corresponding to the current account number and get the Lockbox Code.
                                For Each row As DataRow In dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & xNullFunctions.iNull(oclient("ClientID"), 0, True) & " AND GroupID = " & xNullFunctions.iNull(oclient("GroupID"), 0, True) & " AND TAcctID = " & xNullFunctions.iNull(drTA("TAcctID"), 0, True))
                                    ' Only PCGT rows set at group level (SetAtGroup = 1) for this
                                    ' client, group and transaction account count. If several
                                    ' match, the last one in Select order wins; if none match,
                                    ' LockBoxID stays.
                                    s_lb = xNullFunctions.sNull(row("LockboxCode"), 0, True)
                                Next

                                ' The lockbox and account are padded once here and reused both for
                                ' the validation record, where the lockbox is padded again to 6
                                ' and the account truncated to 20, and for the stop-file line.
                                s_lb = PadLeft(s_lb, 4)
                                s_ta = PadLeft(s_ta, 16)

                                'Don't let balance be negative.
                                d_bal = xNullFunctions.decNull(oclient("Balance"), 0, True, Nothing)
                                ' Any balance at or below zero prints as "0": -25.50 and 0 both
                                ' give "0", while 130.75 gives "130.75" through Decimal.ToString,
                                ' which follows the current culture.
                                If (d_bal <= 0) Then
                                    s_bal = "0"
                                Else
                                    s_bal = d_bal.ToString
                                End If

                                ' Record layout, each field wrapped by dblQNull and followed by a
                                ' comma, the last included: lockbox, account (20), last name (50),
                                ' first name (50), DisplayName (100), balance, street address
                                ' (100), city (50), state (20), zip (15), mailing address (100),
                                ' mailing city (50), mailing state (20), mailing zip (25). Names
                                ' come from the current pass; everything else is per client.
                                s_line = xNullFunctions.dblQNull(PadLeft(s_lb, 6)) & ","
                                s_line = s_line + xNullFunctions.dblQNull(Truncate(s_ta, 20)) & ","
                                s_line = s_line + xNullFunctions.dblQNull(Truncate(lastNameOfPrimaryAccountHolder, 50)) & ","
                                s_line = s_line + xNullFunctions.dblQNull(Truncate(firstNameOfRowToSearchFor, 50)) & ","
                                s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("DisplayName"), 0, True), 100)) & ","

                                s_line = s_line + xNullFunctions.dblQNull(s_bal) & ","
                                s_line = s_line + xNullFunctions.dblQNull(Truncate(GetAddress1(oclient), 100)) & ","
                                s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("City"), 0, True), 50)) & ","
                                s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("State"), 0, True), 20)) & ","
                                s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("ZipCode"), 0, True), 15)) & ","
                                s_line = s_line + xNullFunctions.dblQNull(Truncate(GetMailingAddress1(oclient), 100)) & ","
                                s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("MailingCity"), 0, True), 50)) & ","
                                s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("MailingState"), 0, True), 20)) & ","
                                s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("MailingZip"), 0, True), 25)) & ","

                                ' ClearStringOfSpecialChars runs on the whole assembled line,
                                ' after the quoting and commas are in place.
                                swValidationFile.WriteLine(ClearStringOfSpecialChars(s_line))

                                ' Held clients also go to the stop file as one fixed-position
                                ' line: the lockbox padded to 6 directly followed by the account
                                ' padded to 16, with no separator or quoting.
                                If xNullFunctions.bNull(oclient("Hold"), 0, True) Then
                                    s_line = (PadLeft(s_lb, 6) & PadLeft(s_ta, 16))
                                    swStopFile.WriteLine(s_line)
                                    iStopFileCount += 1
                                End If

                            Next
                        End If

                        ' AccountNumber2 records need both a non-empty AccountNumber2 and
                        ' bIncludeAccount2. This base record always uses the client's LockBoxID,
                        ' with no PCGT lookup and no suffix.
                        If xNullFunctions.sNull(oclient("AccountNumber2"), 0, True) <> "" And bIncludeAccount2 Then

                            s_lb = xNullFunctions.sNull(oclient("LockBoxID"), 0, True)
                            s_ta = xNullFunctions.sNull(oclient("AccountNumber2"), 0, True)

                            s_lb = PadLeft(s_lb, 4)
                            s_ta = PadLeft(s_ta, 16)

                            'Don't let balance be negative.
                            d_bal = xNullFunctions.decNull(oclient("Balance"), 0, True, Nothing)
                            ' Same balance rule and record layout as the current-account records,
                            ' so all copies of this layout must change together when a field
                            ' changes.
                            s_bal = ""
                            If (d_bal <= 0) Then
                                s_bal = "0"
                            Else
                                s_bal = d_bal.ToString
                            End If

                            s_line = ""

                            s_line = xNullFunctions.dblQNull(PadLeft(s_lb, 6)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(s_ta, 20)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(lastNameOfPrimaryAccountHolder, 50)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(firstNameOfRowToSearchFor, 50)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("DisplayName"), 0, True), 100)) & ","

                            s_line = s_line + xNullFunctions.dblQNull(s_bal) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(GetAddress1(oclient), 100)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("City"), 0, True), 50)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("State"), 0, True), 20)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("ZipCode"), 0, True), 15)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(GetMailingAddress1(oclient), 100)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("MailingCity"), 0, True), 50)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("MailingState"), 0, True), 20)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("MailingZip"), 0, True), 25)) & ","

                            swValidationFile.WriteLine(ClearStringOfSpecialChars(s_line))

                            If xNullFunctions.bNull(oclient("Hold"), 0, True) Then
                                s_line = (PadLeft(s_lb, 6) & PadLeft(s_ta, 16))
                                swStopFile.WriteLine(s_line)
                                iStopFileCount += 1
                            End If

                            ' When extensions are kept, AccountNumber2 also gets one record per TA
                            ' row, built like the current-account records but always with the
                            ' hyphenated suffix and never with SystemTAcctID.
                            If Not bRemoveTAcctExtension Then
                                For Each drTA As DataRow In dsTransAccounts.Tables("TA").Select("ClientID = " & xNullFunctions.iNull(oclient("ClientID"), 1, True))

                                    ' Inside this block bRemoveTAcctExtension is False, so the IIf
                                    ' always takes the hyphen branch.
                                    s_ta = xNullFunctions.sNull(oclient("AccountNumber2"), 0, True) & IIf(bRemoveTAcctExtension, "", String.Concat("-", xNullFunctions.Ensure2Digits(CInt(xNullFunctions.iNull(drTA("TAcctID"), 0, True)))))
                                    s_lb = xNullFunctions.sNull(oclient("LockBoxID"), 0, True)

                                    'Find the PCGT row corresponding to the current account number and get the Lockbox Code.
                                    For Each row As DataRow In dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & xNullFunctions.iNull(oclient("ClientID"), 0, True) & " AND GroupID = " & xNullFunctions.iNull(oclient("GroupID"), 0, True) & " AND TAcctID = " & xNullFunctions.iNull(drTA("TAcctID"), 0, True))
                                        ' Same PCGT override as for current accounts, keyed on
                                        ' this TA row's TAcctID.
                                        s_lb = xNullFunctions.sNull(row("LockboxCode"), 0, True)
                                    Next

                                    s_lb = PadLeft(s_lb, 4)
                                    s_ta = PadLeft(s_ta, 16)

                                    'Don't let balance be negative.
                                    d_bal = xNullFunctions.decNull(oclient("Balance"), 0, True, Nothing)
                                    If (d_bal <= 0) Then
                                        s_bal = "0"
                                    Else
                                        s_bal = d_bal.ToString
                                    End If

                                    s_line = xNullFunctions.dblQNull(PadLeft(s_lb, 6)) & ","
                                    s_line = s_line + xNullFunctions.dblQNull(Truncate(s_ta, 20)) & ","
                                    s_line = s_line + xNullFunctions.dblQNull(Truncate(lastNameOfPrimaryAccountHolder, 50)) & ","
                                    s_line = s_line + xNullFunctions.dblQNull(Truncate(firstNameOfRowToSearchFor, 50)) & ","
                                    s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("DisplayName"), 0, True), 100)) & ","

                                    s_line = s_line + xNullFunctions.dblQNull(s_bal) & ","
                                    s_line = s_line + xNullFunctions.dblQNull(Truncate(GetAddress1(oclient), 100)) & ","
                                    s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("City"), 0, True), 50)) & ","
                                    s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("State"), 0, True), 20)) & ","
                                    s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("ZipCode"), 0, True), 15)) & ","
                                    s_line = s_line + xNullFunctions.dblQNull(Truncate(GetMailingAddress1(oclient), 100)) & ","
                                    s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("MailingCity"), 0, True), 50)) & ","
                                    s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("MailingState"), 0, True), 20)) & ","
                                    s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("MailingZip"), 0, True), 25)) & ","

                                    swValidationFile.WriteLine(ClearStringOfSpecialChars(s_line))

                                    If xNullFunctions.bNull(oclient("Hold"), 0, True) Then
                                        s_line = (PadLeft(s_lb, 6) & PadLeft(s_ta, 16))
                                        swStopFile.WriteLine(s_line)
                                        iStopFileCount += 1
                                    End If

                                Next
                            End If

                        End If

                        ' Prior-account records need a non-empty PriorAccountNumber and
                        ' bIncludePrior; like the base AccountNumber2 record, they use LockBoxID
                        ' with no PCGT lookup and no TAcctID suffix.
                        If xNullFunctions.sNull(oclient("PriorAccountNumber"), 0, True) <> "" And bIncludePrior Then

                            s_lb = xNullFunctions.sNull(oclient("LockBoxID"), 0, True)
                            s_ta = xNullFunctions.sNull(oclient("PriorAccountNumber"), 0, True)

                            s_lb = PadLeft(s_lb, 4)
                            s_ta = PadLeft(s_ta, 16)

                            'Don't let balance be negative.
                            d_bal = xNullFunctions.decNull(oclient("Balance"), 0, True, Nothing)
                            s_bal = ""
                            If (d_bal <= 0) Then
                                s_bal = "0"
                            Else
                                s_bal = d_bal.ToString
                            End If

                            s_line = ""

                            s_line = xNullFunctions.dblQNull(PadLeft(s_lb, 6)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(s_ta, 20)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(lastNameOfPrimaryAccountHolder, 50)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(firstNameOfRowToSearchFor, 50)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("DisplayName"), 0, True), 100)) & ","

                            s_line = s_line + xNullFunctions.dblQNull(s_bal) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(GetAddress1(oclient), 100)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("City"), 0, True), 50)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("State"), 0, True), 20)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("ZipCode"), 0, True), 15)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(GetMailingAddress1(oclient), 100)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("MailingCity"), 0, True), 50)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("MailingState"), 0, True), 20)) & ","
                            s_line = s_line + xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(oclient("MailingZip"), 0, True), 25)) & ","

                            swValidationFile.WriteLine(ClearStringOfSpecialChars(s_line))

                            If xNullFunctions.bNull(oclient("Hold"), 0, True) Then
                                s_line = (PadLeft(s_lb, 6) & PadLeft(s_ta, 16))
                                swStopFile.WriteLine(s_line)
                                iStopFileCount += 1
                            End If

                        End If

                        ' Ends the pass: switch to the second holder if the current names differ
                        ' from it in either part. If they already match, this was the second
                        ' holder's pass or both holders share names, and the loop stops.
                        If firstNameOfRowToSearchFor <> firstName2 Or lastNameOfPrimaryAccountHolder <> lastName2 Then
                            firstNameOfRowToSearchFor = firstName2
                            lastNameOfPrimaryAccountHolder = lastName2
                        Else
                            DoSearchForOtherRows = False
                        End If

                        ' A second holder with both names empty gets no pass of its own; this is
                        ' how entity and single-holder clients leave after one pass.
                        If firstNameOfRowToSearchFor = "" And lastNameOfPrimaryAccountHolder = "" Then
                            DoSearchForOtherRows = False
                        End If
                    End While
                Next

                'Close the streams.
                swValidationFile.Flush()
                ' Flushing the writer before its file stream pushes buffered text into the file;
                ' the validation file is finished before the stop file.
                fsValidationFile.Flush()
                swValidationFile.Close()
                fsValidationFile.Close()

                swValidationFile.Dispose()
                fsValidationFile.Dispose()

                swStopFile.Flush()
                fsStopFile.Flush()
                swStopFile.Close()
                fsStopFile.Close()

                swStopFile.Dispose()
                fsStopFile.Dispose()

                If iStopFileCount = 0 Then
                    STOPFileoutputPath = ""
                End If

            Catch ex As Exception
                ' Any exception from data access, file work or a missing table or column becomes a
                ' False result with its message in erMsg; it is not rethrown, so the outer handler
                ' never sees it.
                erMsg = ex.Message
                Return False
            Finally
                ' Disposing again is harmless for files the run already closed.
                DisposeQuietly(swValidationFile)
                ' Runs on every exit from the inner Try, including the early Return after the
                ' MgmtCoID query, so files opened before that point are released.
                DisposeQuietly(fsValidationFile)
                DisposeQuietly(swStopFile)
                DisposeQuietly(fsStopFile)
            End Try

            ' Reached only when the inner Try finished without returning False.
            Return True

        Catch exFault As Exception
            ' Only exceptions raised outside the inner handler arrive here; they are logged as
            ' faults and rethrown with Throw, keeping the original stack trace.
            MethodTimeLogger.Fault(currentMethod, exFault)
            Throw
        Finally
            ' Elapsed time is logged on every exit, rethrown faults included.
            methodStopwatch.Stop()
            MethodTimeLogger.Log(currentMethod, methodStopwatch.ElapsedMilliseconds, "AR.Create Validation File")
        End Try
    End Function

End Class
