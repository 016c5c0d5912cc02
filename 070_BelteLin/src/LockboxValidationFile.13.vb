' Writes a lockbox validation export as a text file: a header line, one quoted, comma-separated
' detail line per account for each row of the "Clients" table, and a trailer carrying the
' detail-line count. The flags choose which detail lines are written. bInclude9Digit writes the
' client's own AccountNumber, bInclude10Digit writes one line per matching "TA" row of
' dsTransAccounts, and bIncludePrior writes the PriorAccountNumber. Each client can be processed
' twice, once per name pair, so the same accounts may appear once with the first names and again
' with the second. The function returns False and appends to erMsg on a failed lookup or any
' exception, otherwise True.
Imports System.IO
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports SharedObjects.Functions

Partial Public Class LockboxValidationFile

    ''=========================================================================================================
    ''' <summary>
    '''     Create lockbox validations as text file.
    ''' </summary>
    ''' <param name="dsValidations"></param>
    ''' <param name="dsTransAccounts"></param>
    ''' <returns></returns>
    ''=========================================================================================================
    Private Function OutputLockboxPacificPremierBankKLIK(outputPath As String, ByRef dsValidations As DataSet, _
        ByRef dsTransAccounts As DataSet, bIncludePrior As Boolean, bIncludeCurrent As Boolean, _
        bIncludeAccount2 As Boolean, bInclude10Digit As Boolean, bInclude9Digit As Boolean, _
        cnString As String, wsURL As String, cnType As AlmeVo.Enums.ConnectionTypes, _
        ByRef erMsg As String) As Boolean

        ' Counts only detail lines; the header and trailer are excluded, and the total is written
        ' into the trailer at the end.
        Dim iRecordsWritten As Integer
        ' When current accounts are requested but neither digit option is set, the 10-digit
        ' (transaction account) lines become the default. The change affects only this call,
        ' because the flags are passed by value.
        If bIncludeCurrent Then
            If Not bInclude10Digit = True And Not bInclude9Digit = True Then
                bInclude10Digit = True
            End If
        End If
        ' Declared outside the Try so that the Finally block can dispose them on both the error
        ' and the early-return paths.
        Dim fsFile As FileStream = Nothing
        Dim swFile As StreamWriter = Nothing
        Try
            ''Open Connection
            Dim cData As New CaliberData.Data(cnString, wsURL, cnType)

            ' The output path is appended to erMsg on every call, including successful ones, so
            ' callers see the path ahead of any error text.
            erMsg &= outputPath & vbCrLf

            ' FileMode.Create replaces an existing file, so a failure after this point leaves a
            ' truncated or partial file in place of any earlier export.
            fsFile = New FileStream(outputPath, FileMode.Create, FileAccess.ReadWrite)
            swFile = New StreamWriter(fsFile)

            Dim SQL As String = ""
            Dim mgmtCoID As String = ""
            SQL = "SELECT MgmtCoID FROM Banks WHERE BankID = " & xNullFunctions.iNull(mBankID, 1, True)
            ' If the bank lookup fails, the export stops here, and the file already created is
            ' closed by the Finally block without any lines in it.
            If Not cData.SelectScalarString(SQL, mgmtCoID, erMsg) Then Return False
            Dim arrClients As New ArrayList
            ' Account numbers go through PadLeft to this length before being truncated to 20
            ' characters in the line.
            Const iStrLen As Integer = 16

            ''Add Header
            swFile.WriteLine(dblQNull("HEADER") & " " & dblQNull(Date.Today.Year.ToString & Ensure2Digits(Date.Today.Month).ToString & Ensure2Digits(Date.Today.Day).ToString) & " " & dblQNull("KLIK TECHNOLOGIES"))

            ' The header written just above is not part of this count.
            iRecordsWritten = 0

            ' Each client row is processed independently; all of its lines, including second-name
            ' passes, are written before the next client is read.
            For Each dtrClients As DataRow In dsValidations.Tables("Clients").Rows

                Dim lockboxID As String = ""
                Dim accountID As String = ""
                Dim amount As Decimal = 0
                Dim amountString As String = ""
                Dim lineItem As String = ""
                Dim sHold As String = ""
                Dim firstName1 As String = ""
                Dim fullName As String = ""
                Dim firstName2 As String = ""
                Dim lastName1 As String = ""

                ' A non-empty Entity is used as the whole name and the first and second names stay
                ' empty, so entity clients get only one pass. Otherwise LastName1 is used, falling
                ' back to DisplayName when LastName1 is empty.
                If Not xNullFunctions.sNull(dtrClients("Entity"), , True) = "" Then
                    fullName = xNullFunctions.sNull(dtrClients("Entity"), , True)
                Else
                    firstName1 = xNullFunctions.sNull(dtrClients("FirstName1"), , True)

                    If xNullFunctions.sNull(dtrClients("LastName1"), , True) = "" Then
                        fullName = xNullFunctions.sNull(dtrClients("DisplayName"), , True)
                    Else
                        fullName = xNullFunctions.sNull(dtrClients("LastName1"), , True)
                    End If
                    firstName2 = xNullFunctions.sNull(dtrClients("FirstName2"), , True)
                    ' The variable named lastName1 holds the LastName2 column and is the surname
                    ' used for the second pass.
                    lastName1 = xNullFunctions.sNull(dtrClients("LastName2"), , True)
                End If

                '' Create line item
                Dim sFirstName1 As String = firstName1
                ' These two hold the names for the current pass and are swapped to the second pair
                ' at the bottom of the loop.
                Dim sLastName1 As String = fullName

                Dim bIsAccount2 As Boolean
                bIsAccount2 = True
                ' Runs at most two passes per client: the first with the primary names, and a
                ' second only when the second name pair differs and is not entirely empty.
                While bIsAccount2

                    ''Add Master account
                    If bIncludeCurrent Then

                        lineItem = ""
                        accountID = xNullFunctions.sNull(dtrClients("AccountNumber"), , True)
                        lockboxID = xNullFunctions.sNull(dtrClients("LockBoxID"), , True)

                        If lockboxID = "" AndAlso Not arrClients.Contains(xNullFunctions.iNull(dtrClients("ClientID"), , True)) Then
                            arrClients.Add(xNullFunctions.iNull(dtrClients("ClientID"), , True))
                        End If

                        lockboxID = PadLeft(lockboxID, 6)

                        amount = xNullFunctions.decNull(dtrClients("Balance"), 0, True, Nothing)
                        If amount <= 0 Then
                            amountString = "0"
                        Else
                            amountString = amount.ToString
                        End If

                        ' Writes the line for the client's own AccountNumber, using the client's
                        ' LockBoxID and the shared field layout below.
                        If bIncludeCurrent And bInclude9Digit Then
                            accountID = xNullFunctions.sNull(dtrClients("AccountNumber"), , True)
                            lockboxID = xNullFunctions.sNull(dtrClients("LockBoxID"), , True)

                            lockboxID = PadLeft(lockboxID, 6)
                            accountID = PadLeft(accountID, iStrLen)

                            amount = xNullFunctions.decNull(dtrClients("Balance"), 0, True, Nothing)
                            ' A zero or negative balance is written as "0", and a positive balance
                            ' is written through Decimal.ToString. For example, 125.50 becomes
                            ' "125.50" and -10 becomes "0".
                            If amount <= 0 Then
                                amountString = "0"
                            Else
                                amountString = amount.ToString
                            End If

                            ' Fifteen quoted fields in this order: lockbox, account, last name,
                            ' first name, DisplayName, amount, street address, city, state, zip,
                            ' mailing address, mailing city, mailing state, mailing zip, hold.
                            ' Each text field is cut to its own maximum length, and the hold field
                            ' ends the line without a comma.
                            lineItem = dblQNull(Truncate(lockboxID, 6)) & ","
                            lineItem &= dblQNull(Truncate(accountID, 20)) & ","
                            lineItem &= dblQNull(Truncate(sLastName1, 50)) & ","
                            lineItem &= dblQNull(Truncate(sFirstName1, 50)) & ","
                            lineItem &= dblQNull(Truncate(xNullFunctions.sNull(dtrClients("DisplayName"), , True), 100)) & ","
                            lineItem &= dblQNull(amountString) & ","
                            lineItem &= dblQNull(Truncate(GetAddress1(dtrClients), 100)) & ","
                            lineItem &= dblQNull(Truncate(xNullFunctions.sNull(dtrClients("City"), , True), 50)) & ","
                            lineItem &= dblQNull(Truncate(xNullFunctions.sNull(dtrClients("State"), , True), 20)) & ","
                            lineItem &= dblQNull(Truncate(xNullFunctions.sNull(dtrClients("ZipCode"), , True), 15)) & ","
                            lineItem &= dblQNull(Truncate(GetMailingAddress1(dtrClients), 100)) & ","
                            lineItem &= dblQNull(Truncate(xNullFunctions.sNull(dtrClients("MailingCity"), , True), 50)) & ","
                            lineItem &= dblQNull(Truncate(xNullFunctions.sNull(dtrClients("MailingState"), , True), 20)) & ","
                            lineItem &= dblQNull(Truncate(xNullFunctions.sNull(dtrClients("MailingZip"), , True), 25)) & ","

                            sHold = ""
                            If xNullFunctions.bNull(dtrClients("Hold"), , True) Then
                                sHold = "Y"
                            Else
                                sHold = "N"
                            End If

                            ' Only this second assignment reaches the file, so the hold field is
                            ' "HOLD" for a held client and an empty quoted value otherwise.
                            If xNullFunctions.bNull(dtrClients("Hold"), , True) Then
                                sHold = "HOLD"
                            Else
                                sHold = ""
                            End If

                            lineItem &= dblQNull(sHold)

                            ' ClearStringOfSpecialChars runs over the whole assembled line, so it
                            ' sees the quotes and comma separators as well as the field values.
                            swFile.WriteLine(ClearStringOfSpecialChars(lineItem))

                            iRecordsWritten += 1

                        End If

                        ''TAcct 2 
                        If bIncludeCurrent And bInclude10Digit Then
                            ' Selects every transaction account row for this client; a client with
                            ' no matching rows produces no 10-digit lines.
                            Dim drTAcct() As DataRow = _
                                dsTransAccounts.Tables("TA").Select("ClientID = " & xNullFunctions.iNull( _
                                dtrClients("ClientID"), 1, True))

                            For iTA As Integer = 0 To drTAcct.Length - 1
                                Dim drTA As DataRow = drTAcct(iTA)
                                ' When AccountNumbersRun is set, the SystemTAcctID is appended
                                ' directly to the account number. Otherwise TAcctID is appended
                                ' after a dash through Ensure2Digits.
                                If xNullFunctions.bNull(dtrClients("AccountNumbersRun"), , True) Then
                                    accountID = xNullFunctions.sNull(dtrClients("AccountNumber"), , True) & xNullFunctions.sNull(drTA("SystemTAcctID"), , True)
                                Else
                                    accountID = xNullFunctions.sNull(dtrClients("AccountNumber"), , True) & "-" & Ensure2Digits(xNullFunctions.iNull(drTA("TAcctID"), , True))
                                End If
                                lockboxID = xNullFunctions.sNull(dtrClients("LockBoxID"), , True)
                                ' Looks for lockbox codes set at group level for this client,
                                ' group and transaction account; without a match, the client's own
                                ' LockBoxID is kept.
                                Dim orgLBID As DataRow() = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & _
                                    xNullFunctions.iNull(dtrClients("ClientID"), , True) & " AND GroupID = " & _
                                    xNullFunctions.iNull(dtrClients("GroupID"), , True) & " AND TAcctID = " & _
                                    xNullFunctions.iNull(drTA("TAcctID"), , True))
                                ' Every match overwrites the previous one, so when several rows
                                ' match, the last row returned by Select supplies the lockbox
                                ' code.
                                For p As Integer = 0 To orgLBID.Length - 1
                                    lockboxID = xNullFunctions.sNull(orgLBID(p)("LockboxCode"), , True)
                                Next

                                lockboxID = PadLeft(lockboxID, 6)
                                accountID = PadLeft(accountID, iStrLen)

                                amount = xNullFunctions.decNull(dtrClients("Balance"), 0, True, Nothing)
                                If amount <= 0 Then
                                    amountString = "0"
                                Else
                                    amountString = amount.ToString
                                End If

                                ' Same field layout as the 9-digit line; only the account number
                                ' and possibly the lockbox code differ.
                                lineItem = dblQNull(Truncate(lockboxID, 6)) & ","
                                lineItem &= dblQNull(Truncate(accountID, 20)) & ","
                                lineItem &= dblQNull(Truncate(sLastName1, 50)) & ","
                                lineItem &= dblQNull(Truncate(sFirstName1, 50)) & ","
                                lineItem &= dblQNull(Truncate(xNullFunctions.sNull(dtrClients("DisplayName"), , True), 100)) & ","
                                lineItem &= dblQNull(amountString) & ","
                                lineItem &= dblQNull(Truncate(GetAddress1(dtrClients), 100)) & ","
                                lineItem &= dblQNull(Truncate(xNullFunctions.sNull(dtrClients("City"), , True), 50)) & ","
                                lineItem &= dblQNull(Truncate(xNullFunctions.sNull(dtrClients("State"), , True), 20)) & ","
                                lineItem &= dblQNull(Truncate(xNullFunctions.sNull(dtrClients("ZipCode"), , True), 15)) & ","
                                lineItem &= dblQNull(Truncate(GetMailingAddress1(dtrClients), 100)) & ","
                                lineItem &= dblQNull(Truncate(xNullFunctions.sNull(dtrClients("MailingCity"), , True), 50)) & ","
                                lineItem &= dblQNull(Truncate(xNullFunctions.sNull(dtrClients("MailingState"), , True), 20)) & ","
                                lineItem &= dblQNull(Truncate(xNullFunctions.sNull(dtrClients("MailingZip"), , True), 25)) & ","

                                sHold = ""
                                If xNullFunctions.bNull(dtrClients("Hold"), , True) Then
                                    sHold = "Y"
                                Else
                                    sHold = "N"
                                End If

                                ' As above, only "HOLD" or an empty value is written.
                                If xNullFunctions.bNull(dtrClients("Hold"), , True) Then
                                    sHold = "HOLD"
                                Else
                                    sHold = ""
                                End If

                                lineItem &= dblQNull(sHold)

                                swFile.WriteLine(ClearStringOfSpecialChars(lineItem))

                                iRecordsWritten += 1
                            Next
                        End If
                    End If
                    ''AccoutNo 1
                    If Not xNullFunctions.sNull(dtrClients("PriorAccountNumber"), , True) = "" And bIncludePrior Then
                        ' Prior-account lines need a non-empty PriorAccountNumber and
                        ' bIncludePrior, and they do not depend on bIncludeCurrent. They always
                        ' use the client's LockBoxID, without the group-level override.
                        lockboxID = xNullFunctions.sNull(dtrClients("LockBoxID"), , True)
                        accountID = xNullFunctions.sNull(dtrClients("PriorAccountNumber"), , True)

                        lockboxID = PadLeft(lockboxID, 6)
                        accountID = PadLeft(accountID, iStrLen)

                        amount = xNullFunctions.decNull(dtrClients("Balance"), 0, True, Nothing)
                        amountString = ""
                        If amount <= 0 Then
                            amountString = "0"
                        Else
                            amountString = amount.ToString
                        End If

                        lineItem = ""

                        lineItem = dblQNull(Truncate(lockboxID, 6)) & ","
                        lineItem &= dblQNull(Truncate(accountID, 20)) & ","
                        lineItem &= dblQNull(Truncate(sLastName1, 50)) & ","
                        lineItem &= dblQNull(Truncate(sFirstName1, 50)) & ","
                        lineItem &= dblQNull(Truncate(xNullFunctions.sNull(dtrClients("DisplayName"), , True), 100)) & ","
                        lineItem &= dblQNull(amountString) & ","
                        lineItem &= dblQNull(Truncate(GetAddress1(dtrClients), 100)) & ","
                        lineItem &= dblQNull(Truncate(xNullFunctions.sNull(dtrClients("City"), , True), 50)) & ","
                        lineItem &= dblQNull(Truncate(xNullFunctions.sNull(dtrClients("State"), , True), 20)) & ","
                        lineItem &= dblQNull(Truncate(xNullFunctions.sNull(dtrClients("ZipCode"), , True), 15)) & ","
                        lineItem &= dblQNull(Truncate(GetMailingAddress1(dtrClients), 100)) & ","
                        lineItem &= dblQNull(Truncate(xNullFunctions.sNull(dtrClients("MailingCity"), , True), 50)) & ","
                        lineItem &= dblQNull(Truncate(xNullFunctions.sNull(dtrClients("MailingState"), , True), 20)) & ","
                        lineItem &= dblQNull(Truncate(xNullFunctions.sNull(dtrClients("MailingZip"), , True), 25)) & ","
                        sHold = ""

                        ' The hold field here is set directly to "HOLD" or empty, matching the
                        ' other detail lines.
                        If xNullFunctions.bNull(dtrClients("Hold"), , True) Then
                            sHold = "HOLD"
                        Else
                            sHold = ""
                        End If

                        lineItem &= dblQNull(sHold)

                        swFile.WriteLine(ClearStringOfSpecialChars(lineItem))

                        iRecordsWritten += 1
                    End If


                    ' Trace: with FirstName1 "Ann", LastName1 "Lee" and second names "Bob" and
                    ' "Lee", pass one uses Ann/Lee and the names then switch to Bob/Lee. After
                    ' pass two they equal the second pair, so the loop ends. For an entity, the
                    ' names switch to two empty strings and the check below ends the loop.
                    If sFirstName1 <> firstName2 Or sLastName1 <> lastName1 Then
                        sFirstName1 = firstName2
                        sLastName1 = lastName1
                    Else
                        bIsAccount2 = False
                    End If

                    ' Stops when the second name pair is entirely blank, so a client without
                    ' second names gets just one pass.
                    If sFirstName1 = "" And sLastName1 = "" Then
                        bIsAccount2 = False
                    End If

                End While

            Next
            ' The trailer carries the number of detail lines across all clients and passes, passed
            ' through PadValueLeft to 8 characters.
            swFile.WriteLine(dblQNull("TRAILER") & " " & dblQNull(PadValueLeft(iRecordsWritten.ToString, 8)))

            swFile.Flush()
            fsFile.Flush()

            ' Closing the writer also closes the FileStream beneath it; the later Close and
            ' Dispose calls on the stream follow the writer's.
            swFile.Close()

            fsFile.Close()

            swFile.Dispose()

            fsFile.Dispose()

        Catch ex As Exception
            ' The exception message is appended after the output path, and any lines already
            ' buffered are flushed to the file when the Finally block disposes the writer.
            erMsg &= ex.Message
            Return False
        Finally
            ' Covers the early return and the exception path, where the explicit close above was
            ' never reached.
            If swFile IsNot Nothing Then swFile.Dispose()
            If fsFile IsNot Nothing Then fsFile.Dispose()
        End Try

        ' Reached only after the trailer has been written and the file closed.
        Return True
    End Function

End Class
