' Writes a comma-separated lockbox validation file: a header line with the bank's management
' company ID and today's date, then detail lines for each row of the "Clients" table in
' dsValidations. Current-account lines come from the client's trans-account rows in
' dsTransAccounts, and matching "PCGT" rows can replace their lockbox code. Second-account and
' prior-account lines follow when the client has those numbers and the caller asked for them. When
' a client has a second person's names, that whole set of lines is written again under those
' names, and failure is reported through the Boolean result and erMsg.
#Region "Imports"

Imports CaliberData
Imports AlmeVo
Imports LoggingService
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection

#End Region

Partial Public Class LockboxValidationFile


#Region "asdf"

    ''' <summary>
    ''' Returns True once every line is written, or False with erMsg set when the bank lookup fails
    ''' or any step throws. bIncludeCurrent, bIncludeAccount2 and bIncludePrior each switch one kind
    ''' of detail line on. cnString, wsURL and cnType only build the data object used for the header
    ''' lookup.
    ''' </summary>
    Private Function OutputLockboxFileCabStyleWithout9Digit(ByVal outputPath As String, ByRef dsValidations As DataSet, ByRef dsTransAccounts As DataSet, ByVal bIncludePrior As Boolean, ByVal bIncludeCurrent As Boolean, ByVal bIncludeAccount2 As Boolean, ByVal cnString As String, ByVal wsURL As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByRef erMsg As String) As Boolean
        ' Entry is logged with every argument, including the incoming erMsg, and the matching
        ' timing log in the outer Finally runs on every exit path.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Validation File", New Object() {outputPath, dsValidations, dsTransAccounts, bIncludePrior, bIncludeCurrent, bIncludeAccount2, cnString, wsURL, cnType, erMsg}, False)
        Dim lStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim FS As FileStream = Nothing
            Dim SW As StreamWriter = Nothing
            Try
                Dim CD As New CaliberData.Data(cnString, wsURL, cnType)
                ' FileMode.Create replaces any existing file at outputPath, so its old contents
                ' are gone from this point, even if a later step fails.
                FS = New FileStream(outputPath, FileMode.Create, FileAccess.ReadWrite)
                SW = New StreamWriter(FS)
                Dim sco As String = ""
                Dim ssql As String = ""
                ' The MgmtCoID found for the class's mBankID becomes the first header field. If
                ' the query fails, the function returns False before any line is written, and the
                ' Finally below still disposes the open streams.
                ssql = "SELECT MgmtCoID FROM Banks WHERE BankID = " & xNullFunctions.iNull(mBankID, 1, True)
                If CD.SelectScalarString(ssql, sco, erMsg) = False Then
                    Return False
                End If

                ' Holds each ClientID whose LockBoxID is blank, once per ID, as current lines are
                ' built.
                Dim ClientIDs As New ArrayList

                ' Header line: management company ID, then today's date in the current culture's
                ' short date format.
                SW.WriteLine(xNullFunctions.dblQNull(sco) & "," & xNullFunctions.dblQNull(Date.Today.ToShortDateString))

                For Each row As DataRow In dsValidations.Tables("Clients").Rows

                    Dim AccountNumberFinal As String = ""
                    Dim LockboxIDFinal As String = ""
                    Dim Balance9Digits As Decimal = 0
                    Dim balanceString As String = ""
                    Dim cDetailRecord As String = ""
                    Dim cHoldStatus As String = ""
                    Dim cFirstName As String = ""
                    Dim cClientName As String = ""
                    Dim cFirstName2 As String = ""
                    Dim cLastName2 As String = ""

                    ' A non-blank Entity becomes the client name and leaves the first name and the
                    ' second person's names blank. Otherwise LastName1 is used, with DisplayName
                    ' when LastName1 is blank, and FirstName1, FirstName2 and LastName2 are kept
                    ' for the name passes below.
                    If xNullFunctions.sNull(row.Item("Entity"), , True) <> "" Then
                        cClientName = xNullFunctions.sNull(row.Item("Entity"), , True)
                    Else
                        cFirstName = xNullFunctions.sNull(row.Item("FirstName1"), , True)
                        If xNullFunctions.sNull(row.Item("LastName1"), , True) = "" Then
                            cClientName = xNullFunctions.sNull(row.Item("DisplayName"), , True)
                        Else
                            cClientName = xNullFunctions.sNull(row.Item("LastName1"), , True)
                        End If
                        cFirstName2 = xNullFunctions.sNull(row.Item("FirstName2"), , True)
                        cLastName2 = xNullFunctions.sNull(row.Item("LastName2"), , True)
                    End If


                    ' The variable named LastName starts with the first-name value and FirstName
                    ' with the client name. Records write FirstName's value in the third field and
                    ' LastName's in the fourth, so the client name comes before the first name.
                    Dim LastName As String = cFirstName
                    Dim FirstName As String = cClientName
                    Dim fLooper As Boolean = True


                    ' Each pass writes all requested lines for one name pair. Example: entity
                    ' "Acme" gives one pass, because its next pair is blank. A person "Bob Smith"
                    ' with FirstName2 "Ann" and LastName2 "Lee" gives a second pass with LastName
                    ' = "Ann" and FirstName = "Lee". After that pass the pair equals the second
                    ' names, so the loop stops.
                    Do While fLooper

                        ' Current lines are written only inside the trans-account loop below. A
                        ' client with no rows in the "TA" table therefore gets no current line
                        ' even when bIncludeCurrent is set, and the values computed before that
                        ' loop are all replaced inside it.
                        If bIncludeCurrent = True Then

                            'first lets get the current recordset
                            cDetailRecord = ""
                            AccountNumberFinal = xNullFunctions.sNull(row.Item("AccountNumber"), , True)
                            LockboxIDFinal = xNullFunctions.sNull(row.Item("LockBoxID"), , True)

                            ' A blank LockBoxID only records the ClientID; the line is still
                            ' written with the blank code passed through PadLeft.
                            If LockboxIDFinal = "" Then
                                If Not ClientIDs.Contains(xNullFunctions.iNull(row.Item("ClientID"), 0, True)) Then
                                    ClientIDs.Add(xNullFunctions.iNull(row.Item("ClientID"), 0, True))
                                End If
                            End If

                            ' Pad out LockboxId and Account Number
                            LockboxIDFinal = PadLeft(LockboxIDFinal, 4)
                            AccountNumberFinal = PadLeft(AccountNumberFinal, 16)

                            ' Any balance at or below zero is written as "0", and a positive one
                            ' uses Decimal.ToString. Example: 1250.75 stays "1250.75" and -40
                            ' becomes "0".
                            Balance9Digits = CDec(xNullFunctions.decNull(row.Item("Balance"), 0, True))
                            If Balance9Digits <= 0 Then
                                balanceString = "0"
                            Else
                                balanceString = Balance9Digits.ToString
                            End If

                            ' See if we have transaccounts
                            Dim drTransAccount() As DataRow = dsTransAccounts.Tables("TA").Select("ClientID = " & xNullFunctions.iNull(row.Item("ClientID"), 1, True))
                            Dim drTrAcct As DataRow
                            ' One current line is written per "TA" row whose ClientID matches this
                            ' client.
                            For Each drTrAcct In drTransAccount


                                ' Check for the re-run of the account numbers
                                If xNullFunctions.bNull(row.Item("AccountNumbersRun"), , True) Then
                                    ' When AccountNumbersRun is true, SystemTAcctID is appended
                                    ' straight to AccountNumber. Otherwise a hyphen is added, then
                                    ' TAcctID as returned by Ensure2Digits.
                                    AccountNumberFinal = xNullFunctions.sNull(row.Item("AccountNumber"), , True) & xNullFunctions.sNull(drTrAcct.Item("SystemTAcctID"), , True)
                                Else
                                    AccountNumberFinal = xNullFunctions.sNull(row.Item("AccountNumber"), , True) & "-" & xNullFunctions.Ensure2Digits(CInt(xNullFunctions.iNull(drTrAcct.Item("TAcctID"), 0, True)))
                                End If

                                ' always lockbox id of the main account
                                LockboxIDFinal = xNullFunctions.sNull(row.Item("LockBoxID"), , True)

                                ' We have a transaccount, see if we have a parent mailgroup code for this transaccount.
                                Dim drMailGroupCode() As DataRow = dsValidations.Tables("PCGT").Select("SetAtGroup = 1 AND ClientID = " & xNullFunctions.iNull(row.Item("ClientID"), 0, True) & " AND GroupID = " & xNullFunctions.iNull(row.Item("GroupID"), 0, True) & " AND TAcctID = " & xNullFunctions.iNull(drTrAcct.Item("TAcctID"), 0, True))

                                Dim drGroup As DataRow
                                ' Matching PCGT rows must have SetAtGroup = 1 and the same
                                ' ClientID, GroupID and TAcctID. Each match overwrites
                                ' LockboxIDFinal, so the last match wins, and with no match the
                                ' main LockBoxID stays.
                                For Each drGroup In drMailGroupCode

                                    LockboxIDFinal = xNullFunctions.sNull(drGroup.Item("LockboxCode"), , True)

                                Next
                                ' Pad out LockboxId and Account Number
                                LockboxIDFinal = PadLeft(LockboxIDFinal, 4)
                                AccountNumberFinal = PadLeft(AccountNumberFinal, 16)

                                ' The balance is read again from the client row, so every
                                ' trans-account line of a client carries the same client balance.
                                Balance9Digits = CDec(xNullFunctions.decNull(row.Item("Balance"), 0, True))
                                If Balance9Digits <= 0 Then
                                    balanceString = "0"
                                Else
                                    balanceString = Balance9Digits.ToString
                                End If

                                ' Field order shared by all three kinds of line, with Truncate
                                ' limits: lockbox 4, account 18, FirstName 48, LastName 48,
                                ' DisplayName 98, balance, address 98, city 48, state 18, zip 13,
                                ' mailing address 98, mailing city 48, mailing state 18, mailing
                                ' zip 23, then hold status with no trailing comma. A change must
                                ' be made in all three sections to keep the columns aligned.
                                cDetailRecord = xNullFunctions.dblQNull(Truncate(LockboxIDFinal, 4)) & ","
                                cDetailRecord &= xNullFunctions.dblQNull(Truncate(AccountNumberFinal, 18)) & ","
                                cDetailRecord &= xNullFunctions.dblQNull(Truncate(FirstName, 48)) & ","
                                cDetailRecord &= xNullFunctions.dblQNull(Truncate(LastName, 48)) & ","
                                cDetailRecord &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row.Item("DisplayName"), , True), 98)) & ","
                                cDetailRecord &= xNullFunctions.dblQNull(balanceString) & ","
                                cDetailRecord &= xNullFunctions.dblQNull(Truncate(GetAddress1(row), 98)) & ","
                                cDetailRecord &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row.Item("City"), , True), 48)) & ","
                                cDetailRecord &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row.Item("State"), , True), 18)) & ","
                                cDetailRecord &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row.Item("ZipCode"), , True), 13)) & ","
                                cDetailRecord &= xNullFunctions.dblQNull(Truncate(GetMailingAddress1(row), 98)) & ","
                                cDetailRecord &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row.Item("MailingCity"), , True), 48)) & ","
                                cDetailRecord &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row.Item("MailingState"), , True), 18)) & ","
                                cDetailRecord &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row.Item("MailingZip"), , True), 23)) & ","

                                cHoldStatus = ""
                                If xNullFunctions.bNull(row.Item("Hold"), , True) Then
                                    cHoldStatus = "Y"
                                Else
                                    cHoldStatus = "N"
                                End If

                                ' The last field comes from this second test: "HOLD" when Hold is
                                ' true, otherwise empty. The Y/N value set just above does not
                                ' reach the file.
                                If xNullFunctions.bNull(row.Item("Hold"), , True) Then
                                    cHoldStatus = "HOLD"
                                Else
                                    cHoldStatus = ""
                                End If

                                cDetailRecord &= xNullFunctions.dblQNull(cHoldStatus)


                                ' ClearStringOfSpecialChars runs on the assembled line, after the
                                ' separators and dblQNull wrapping, so it sees the whole record.
                                SW.WriteLine(ClearStringOfSpecialChars(cDetailRecord))
                            Next


                        End If

                        ' next do account 2 (if exists and user wants)
                        If xNullFunctions.sNull(row.Item("AccountNumber2"), , True) <> "" And bIncludeAccount2 = True Then
                            ' The Account2 line needs a non-blank AccountNumber2 and
                            ' bIncludeAccount2. It always uses the client's own LockBoxID with no
                            ' PCGT override, and it carries the same client Balance as the current
                            ' lines.
                            LockboxIDFinal = xNullFunctions.sNull(row.Item("LockBoxID"), , True)
                            AccountNumberFinal = xNullFunctions.sNull(row.Item("AccountNumber2"), , True)


                            LockboxIDFinal = PadLeft(LockboxIDFinal, 4)
                            AccountNumberFinal = PadLeft(AccountNumberFinal, 16)

                            Balance9Digits = CDec(xNullFunctions.decNull(row.Item("Balance"), 0, True))
                            balanceString = ""
                            If Balance9Digits <= 0 Then
                                balanceString = "0"
                            Else
                                balanceString = Balance9Digits.ToString
                            End If
                            cDetailRecord = ""
                            cDetailRecord = xNullFunctions.dblQNull(Truncate(LockboxIDFinal, 4)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(AccountNumberFinal, 18)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(FirstName, 48)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(LastName, 48)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row.Item("DisplayName"), , True), 98)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(balanceString) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(GetAddress1(row), 98)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row.Item("City"), , True), 48)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row.Item("State"), , True), 18)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row.Item("ZipCode"), , True), 13)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(GetMailingAddress1(row), 98)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row.Item("MailingCity"), , True), 48)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row.Item("MailingState"), , True), 18)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row.Item("MailingZip"), , True), 23)) & ","

                            cHoldStatus = ""
                            If xNullFunctions.bNull(row.Item("Hold"), , True) Then
                                cHoldStatus = "HOLD"
                            Else
                                cHoldStatus = ""
                            End If
                            cDetailRecord &= xNullFunctions.dblQNull(cHoldStatus)

                            SW.WriteLine(ClearStringOfSpecialChars(cDetailRecord))
                        End If

                        ' next do the prior account (if exists and user wants)
                        If xNullFunctions.sNull(row.Item("PriorAccountNumber"), , True) <> "" And bIncludePrior = True Then

                            ' The prior-account line follows the same rules as the Account2 line,
                            ' keyed on PriorAccountNumber and bIncludePrior, and is written after
                            ' it in each pass.
                            LockboxIDFinal = xNullFunctions.sNull(row.Item("LockBoxID"), , True)
                            AccountNumberFinal = xNullFunctions.sNull(row.Item("PriorAccountNumber"), , True)


                            LockboxIDFinal = PadLeft(LockboxIDFinal, 4)
                            AccountNumberFinal = PadLeft(AccountNumberFinal, 16)

                            Balance9Digits = CDec(xNullFunctions.decNull(row.Item("Balance"), 0, True))
                            balanceString = ""
                            If Balance9Digits <= 0 Then
                                balanceString = "0"
                            Else
                                balanceString = Balance9Digits.ToString
                            End If

                            cDetailRecord = ""
                            cDetailRecord = xNullFunctions.dblQNull(Truncate(LockboxIDFinal, 4)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(AccountNumberFinal, 18)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(FirstName, 48)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(LastName, 48)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row.Item("DisplayName"), , True), 98)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(balanceString) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(GetAddress1(row), 98)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row.Item("City"), , True), 48)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row.Item("State"), , True), 18)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row.Item("ZipCode"), , True), 13)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(GetMailingAddress1(row), 98)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row.Item("MailingCity"), , True), 48)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row.Item("MailingState"), , True), 18)) & ","
                            cDetailRecord &= xNullFunctions.dblQNull(Truncate(xNullFunctions.sNull(row.Item("MailingZip"), , True), 23)) & ","
                            cHoldStatus = ""
                            If xNullFunctions.bNull(row.Item("Hold"), , True) Then
                                cHoldStatus = "HOLD"
                            Else
                                cHoldStatus = ""
                            End If
                            cDetailRecord &= xNullFunctions.dblQNull(cHoldStatus)

                            SW.WriteLine(ClearStringOfSpecialChars(cDetailRecord))

                        End If

                        ' Moves to the second person's names unless the pair already equals them.
                        ' Because LastName holds the first-name value, it is compared with
                        ' cFirstName2, and FirstName with cLastName2.
                        If LastName <> cFirstName2 Or FirstName <> cLastName2 Then
                            LastName = cFirstName2
                            FirstName = cLastName2
                        Else
                            fLooper = False
                        End If


                        ' Stops when the next pair would be blank, which ends entity clients and
                        ' people with no second person after one pass.
                        If LastName = "" And FirstName = "" Then
                            fLooper = False
                        End If

                    Loop
                Next

                ' On success the streams are flushed and closed here; the Finally disposes them
                ' again, which stream classes allow.
                SW.Flush()
                FS.Flush()
                SW.Close()
                FS.Close()
                SW.Dispose()
                FS.Dispose()

            Catch ex As Exception
                ' Any exception while building or writing becomes erMsg and a False result, so it
                ' does not reach the outer Catch.
                erMsg = ex.Message
                Return False
            Finally
                ' Also covers the early return after a failed bank lookup and the exception path,
                ' where the explicit close above is skipped.
                If SW IsNot Nothing Then SW.Dispose()
                If FS IsNot Nothing Then FS.Dispose()
            End Try


            ' Reached only when the inner block finishes without returning.
            Return True

        Catch exLog As Exception
            ' Logs the fault and rethrows anything that escapes the inner handling.
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exLog)
            Throw
        Finally
            ' Elapsed time is logged on every exit path: success, False return or rethrow.
            lStopwatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), lStopwatch.ElapsedMilliseconds, "AR.Create Validation File")
        End Try
    End Function


#End Region
End Class
